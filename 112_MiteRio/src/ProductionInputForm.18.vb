' When the stage-category cell of a multi-row record in the list grid changes, this code re-signs
' the record's quantity and unit-price cells. It then keeps or clears the dependent cells
' according to the category, recomputes the amount, recolours the record and may append a new
' record at the end. Every read and write goes through m_SpdInfo.Fld(n), whose Dan is the row
' offset inside the record and Retu the column, so one record spans DanSuu grid rows starting at
' PI_FirstRow. The sign factors come from the m_Denku entry found by FK07_GetDenkuIdx. Cell states
' are reset through SpdSetCellState_OneLine before any row is appended, totals are refreshed last
' unless the caller opts out, and errors end in a message box instead of being rethrown.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Input
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports MiteRio.FK07
Imports MiteRio.FKDef
Imports MiteRio.FK01
Imports SpdComm2

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    ' Spreadの情報

    '段区分テーブル

#Region "入力計算処理"
    '==============================================================================
    '
    '   機能：   一覧入力モードで、段区分入力があったとき入力のあった段に関連する項目を
    '                     再計算する
    '
    '   引数：   I          PI_FirstRow:   開始行
    '                     B          PI_RefreshTotal:   TRUE:合計更新あり
    '                                                           省略時：True
    '                                                FALSE:合計更新なし
    '
    '   戻値：   なし
    '
    '      備考：
    '
    '==============================================================================
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, _
                                                    Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim w_sEMsg As String = ""
        Dim w_sDenkuKbn As String
        Dim w_sKyakusaki As String
        Dim w_idx As Integer
        ' "P" is only a starting value; it is replaced by the cell read from Fld(10) before it is
        ' used.
        Dim w_ClassNM As String = "P"

        Dim w_Suu1 As Decimal
        Dim w_Suu2 As Decimal
        Dim w_Suu3 As Decimal
        Dim w_Suu4 As Decimal
        Dim w_Tanka As Decimal
        Dim w_Irisu As Decimal
        Dim w_Kin As Decimal
        Dim w_ZaikoYouhiKbn As FKDef.genmZaikoYouhi
        Dim w_KingakuHasuKbn As FKDef.genmKngHsuFl
        Dim w_Store As FKDef.genmLotFl

        Try
            With m_SpdInfo

                '段区分
                With .Fld(22)
                    ' Each read adds the field's Dan to PI_FirstRow, so PI_FirstRow must be the
                    ' first grid row of the record, not the row that was edited.
                    w_sDenkuKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                ' w_idx selects the m_Denku entry whose SUR_FUGO and TANKA_FUGO fix the signs of
                ' the quantities and the unit price below.
                w_idx = FK07.FK07_GetDenkuIdx(m_Denku, w_sDenkuKbn)

                '客先
                With .Fld(2)
                    w_sKyakusaki = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量／積数／重量(単価区分算出用)
                With .Fld(10)
                    ' The value read here is passed on to AutoCalc_Kin together with the
                    ' quantities, unit price and rounding flag.
                    w_ClassNM = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量
                With .Fld(11)
                    w_Suu1 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(12)
                    w_Suu2 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(14)
                    w_Suu3 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(15)
                    w_Suu4 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '単価
                With .Fld(16)
                    w_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '"受払種類"
                With .Fld(25)
                    ' Fields 25, 28 and 30 are stored as integers and cast to their enum types;
                    ' outside "A11" they are reset and written back from those enums.
                    w_Store = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), FKDef.genmLotFl)
                End With

                '"入数"
                With .Fld(26)
                    w_Irisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '"在庫要否"
                With .Fld(28)
                    w_ZaikoYouhiKbn = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), FKDef.genmZaikoYouhi)
                End With

                '"金額端数区分"
                With .Fld(30)
                    w_KingakuHasuKbn = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), FKDef.genmKngHsuFl)
                End With

                '段区分の符号を設定する
                w_Suu1 = System.Math.Abs(w_Suu1) * m_Denku(w_idx).SUR_FUGO
                With .Fld(11)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu1)
                End With

                w_Suu2 = System.Math.Abs(w_Suu2) * m_Denku(w_idx).SUR_FUGO
                With .Fld(12)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu2)
                End With

                w_Suu3 = System.Math.Abs(w_Suu3) * m_Denku(w_idx).SUR_FUGO
                With .Fld(14)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu3)
                End With

                w_Suu4 = System.Math.Abs(w_Suu4) * m_Denku(w_idx).SUR_FUGO
                With .Fld(15)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu4)
                End With

                '単価
                w_Tanka = System.Math.Abs(w_Tanka) * m_Denku(w_idx).TANKA_FUGO
                ' The unit price follows the same rule with its own factor TANKA_FUGO, so it can
                ' carry a different sign from the quantities.
                With .Fld(16)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Tanka)
                End With

                ' Only "A11" keeps the entered customer and quantities; every other category wipes
                ' the dependent cells and zeroes the quantity locals, so the amount below is
                ' computed from zero quantities for those records.
                If w_sDenkuKbn = "A11" Then
                    '"処理"列
                    If w_sKyakusaki = "" Then
                        '客先が未入力の場合客先IDと客先名を空文字にする
                        With .Fld(3)
                            ' With an empty customer code, the customer ID and name left from an
                            ' earlier entry are cleared; a non-empty code leaves them untouched
                            ' here.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With

                        With .Fld(4)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With

                    End If

                Else
                    '"処理"列以外だったらいったん空文字で初期化
                    '客先列
                    With .Fld(2)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    '客先ID列
                    With .Fld(3)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    '客先名
                    With .Fld(4)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    '倉庫を使用する場合
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        '場所
                        With .Fld(5)
                            ' The location and location-name cells are cleared only when
                            ' FK01.gunyUSE_SOUKO says warehouses are used; otherwise those cells
                            ' keep their contents.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With

                        '場所名
                        With .Fld(6)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With

                    End If

                    '数量
                    w_Suu1 = 0
                    ' Setting the locals as well as the cells matters: w_Suu2 and w_Suu4 feed
                    ' AutoCalc_Kin below, so the signed values read earlier must not reach the
                    ' calculation.
                    With .Fld(11)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu1)
                    End With

                    '積数
                    w_Suu2 = 0
                    With .Fld(12)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu2)
                    End With

                    With .Fld(13)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    w_Suu3 = 0
                    With .Fld(14)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu3)
                    End With

                    w_Suu4 = 0
                    With .Fld(15)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Suu4)
                    End With

                    '摘要
                    With .Fld(18)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    '明細摘要
                    With .Fld(19)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    '明細摘要（英語）
                    With .Fld(23)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                    '"ロット品"
                    With .Fld(24)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                    End With

                    '"受払種類"
                    w_Store = FKDef.genmLotFl.Normal
                    ' The lot-flag, count, stock-need and rounding cells are reset to fixed
                    ' defaults. w_KingakuHasuKbn is also passed to AutoCalc_Kin, so rounding falls
                    ' back to Down for these categories.
                    With .Fld(25)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Store)
                    End With

                    '"入数"
                    w_Irisu = 0
                    With .Fld(26)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Irisu)
                    End With

                    '"単価量"
                    With .Fld(27)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                    End With

                    '"在庫要否"
                    w_ZaikoYouhiKbn = FKDef.genmZaikoYouhi.NotNeed
                    With .Fld(28)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, w_ZaikoYouhiKbn)
                    End With

                    '"外税"
                    With .Fld(29)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                    End With

                    '"金額端数区分"
                    w_KingakuHasuKbn = FKDef.genmKngHsuFl.Down
                    With .Fld(30)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, w_KingakuHasuKbn)
                    End With

                End If

            End With

            ' 再計算
            With m_SpdInfo
                ' This runs for both branches; the value left in w_Kin after the call is written
                ' to the amount cell Fld(17), replacing what was there.
                Call AutoCalc_Kin(w_Suu2, w_Suu4, w_ClassNM, w_Tanka, w_KingakuHasuKbn, w_Kin)

                With .Fld(17)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, w_Kin)
                End With
            End With

            '2018/12/05 8295 段行色 START 
            With m_SpdInfo

                ' The colour covers the whole record: rows PI_FirstRow to PI_FirstRow + DanSuu - 1
                ' across every displayed column, e.g. PI_FirstRow 4 with DanSuu 2 colours rows 4
                ' and 5. "A91" gets blue and any other category resets to black, so changing the
                ' category also removes an earlier blue.
                If w_sDenkuKbn = "A91" Then
                    spd1_Main.Cells(PI_FirstRow, 0, (PI_FirstRow + .DanSuu - 1), .ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Blue
                Else
                    spd1_Main.Cells(PI_FirstRow, 0, (PI_FirstRow + .DanSuu - 1), .ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Black
                End If
            End With
            '2018/12/05 8295 段行色 END 

            Call SpdSetCellState_OneLine(PI_FirstRow)
            ' A record is appended only when row addition is permitted, the edited record is the
            ' last one, and its category is "A90" or "A91".
            If m_GamenKyoka.RowAdd Then
                ' The last record starts DanSuu rows before RowCount: with 10 rows and DanSuu 2,
                ' only PI_FirstRow 8 qualifies.
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    '終了行目のみのとき判定
                    If w_sDenkuKbn = "A90" OrElse w_sDenkuKbn = "A91" Then
                        If m_GamenKyoka.RowDel Then
                            '2018/12/05 8295 行削除可に変更 START 
                            With m_SpdInfo.Fld(0)
                                ' When row deletion is permitted, the Fld(0) cell of this record
                                ' is unlocked and marked editable; this runs after
                                ' SpdSetCellState_OneLine, so any state that call gave this cell
                                ' is replaced.
                                Me.spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)

                            End With
                            '2018/12/05 8295 行削除可に変更 END 
                        End If
                        ' The new record is added at the current RowCount, after the last row, and
                        ' SpdReNumber runs only after the insertion so it sees the new record.
                        Call SpdAddNewRow(spd1_Main.RowCount)
                        '2018/12/25 8706 追加 START 
                        Call SpdReNumber()
                        '2018/12/25 8706 追加 END 
                    End If
                End If
            End If

            ' Passing False skips RefreshTotal here and leaves the totals for the caller to
            ' refresh; the default True refreshes them from PI_FirstRow.
            If PI_RefreshTotal Then
                '集計行更新処理
                Call RefreshTotal(PI_FirstRow)

            End If

        Catch ex As Exception
            ' Frame 0 of a stack trace taken inside the Catch is this method, so the message names
            ' this class and method, not the place where the exception started.
            Dim w_Frame As StackFrame = New StackTrace().GetFrame(0)
            w_sEMsg = ex.Message & vbCrLf & vbCrLf & w_Frame.GetMethod.ReflectedType.ToString & vbCrLf & w_Frame.GetMethod.Name
        Finally
            ' The message is shown from Finally and the exception is not rethrown, so the caller
            ' carries on normally while the steps after the failure point, such as row addition or
            ' totals, are skipped.
            If w_sEMsg <> "" Then
                MessageBox.Show(w_sEMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
