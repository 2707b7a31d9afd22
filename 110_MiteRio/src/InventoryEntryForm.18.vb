' Part of the InventoryEntryForm partial class that runs the main spread, where each record spans
' m_SpdInfo.DanSuu rows and each field is found at the record's first row plus its Fld(n).Dan
' offset, in column Fld(n).Retu. It locks or unlocks one record's cells from its voucher code,
' product code and flag cells, renumbers row headers, totals the quantity of non-deleted records,
' and computes quantity and amount with range checks. SpdReNumber and RefreshTotal both skip the
' trailing blank record kept when m_GamenKyoka.RowAdd is set. When RefreshTotal overflows for a
' given record, it zero-clears that record through ZeroClearWhenOverFlow and then runs once more
' with no record.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "定数・キャッシュ定義"

    '定数定義

#Region "spdメイン共通定義"

#End Region

#Region "このフォーム特有の定義"
    'このフォーム特有の定義はここに追加してください

    '画面ごとの許可ステータス

#End Region

#End Region

    ''' <summary>
    ''' Reads the record's voucher code, product code, lot flag, cost-method id and the three
    ''' integer cells 35, 36 and 37, then sets each field's editable state from them. Where no
    ''' branch touches a field, its earlier state stays as it was.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        Dim strErrMsg As String = ""
        Try
            Dim IriSu As Integer
            Dim CaseSu As Integer
            Dim IdouBi As Integer
            Dim DenKbn As String
            Dim LotFl As FKDef.genmLotFl
            Dim GenkaHouId As FKDef.genmGenkaHou


            With Me.m_SpdInfo

                ' The product code is read from field 2, but field 1 is the cell whose lock also
                ' depends on voucher code "713".
                DenKbn = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)
                Dim sSYOHIN_CD As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu)
                ' The lot-flag and cost-method cells hold integers, which are cast straight to
                ' their enums for the comparisons below.
                LotFl = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu), FKDef.genmLotFl)
                GenkaHouId = CType(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu), FKDef.genmGenkaHou)
                IriSu = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)
                CaseSu = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu)
                IdouBi = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu)

                '伝票区分が入庫振替の場合、商品コードは入力不可
                If DenKbn = "713" Then
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                Else
                    ' Field 1 opens only when the three cells sum to zero. For example, 0 + 0 + 0
                    ' unlocks it, while IdouBi = 5 keeps it locked.
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, (IriSu + CaseSu + IdouBi) = 0)
                End If

                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, True)    '倉庫
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, True)   '得意先

                ' This cell is unlocked directly on the spread before the shared helper is called,
                ' so Locked is False here whatever the helper does.
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu).Locked = False    'ＬｏｔＮＯ
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, True)

                ' Trim makes a code made only of spaces count as blank, so the record is handled
                ' as having no product yet.
                If Trim(sSYOHIN_CD) = "" Then
                    ' With codes 710, 711 and 712, field 2 opens and fields 3 and 4 lock. With
                    ' code 713, fields 2, 3 and 4 are left untouched. Any other code gets the
                    ' opposite of the first case.
                    If DenKbn = "711" OrElse DenKbn = "712" OrElse DenKbn = "710" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, True)
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                    ElseIf DenKbn = "713" Then

                    Else
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                    End If

                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)

                    ' Fields 11 and 12 change only when gunyUSE_IRISU_CASE is Ari; otherwise they
                    ' keep their earlier state in both branches.
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then    '入数ケース管理

                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    '入数
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)   'ケース
                    End If

                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)  '単価
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)  '金額
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)    '消費税
                Else

                    '伝票区分が入庫振替の場合、入数ケースは(0,0)でなければ移動日入力時商品コードのロックは外さない
                    If DenKbn = "713" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)
                    Else
                        ' Same zero-sum rule as field 1: once any of the three cells makes the sum
                        ' nonzero, field 2 locks.
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, (IriSu + CaseSu + IdouBi) = 0)
                    End If
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then    '入数ケース管理
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, True)    '入数
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)   'ケース
                    End If

                    ' Field 15 is editable only when display setting 3 is on, the same flag that
                    ' later decides whether its value is visible.
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(3))

                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, True)
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, True)  '単価
                    ' For fields 17 and 18, code 711 always opens them and 710 always locks them.
                    ' Every other code opens them only when the cost method is not SoukoMovingAvg.
                    If DenKbn = "711" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, True)  '金額
                    ElseIf DenKbn = "710" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                    Else
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, GenkaHouId <> FKDef.genmGenkaHou.SoukoMovingAvg)  '金額
                    End If

                    If DenKbn = "711" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, True)    '消費税
                    ElseIf DenKbn = "710" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                    Else
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, GenkaHouId <> FKDef.genmGenkaHou.SoukoMovingAvg)    '消費税
                    End If

                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, True)

                    ' Fields 7 and 9 stay locked for code 713. For 711 both need a lot-managed
                    ' item and a zero sum. For other codes only field 7 follows the lot flag, and
                    ' field 9 stays locked.
                    If DenKbn = "713" Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                    ElseIf DenKbn = "711" Then
                        ' Example: LotFl = Lot with IriSu 2, CaseSu 0 and IdouBi 0 gives a sum of
                        ' 2, so field 7 locks even though the item is lot-managed.
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, (LotFl = FKDef.genmLotFl.Lot AndAlso IriSu + CaseSu + IdouBi = 0))    '状態
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, (LotFl = FKDef.genmLotFl.Lot AndAlso IriSu + CaseSu + IdouBi = 0))
                    Else
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, (LotFl = FKDef.genmLotFl.Lot))
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                    End If

                    ' Field 5 opens only when the processing combo is at index 4 and the voucher
                    ' code is 711 or 712. And/Or evaluate every operand, which has no side effect
                    ' here.
                    If cboSyoriKbn.SelectedIndex = 4 And (DenKbn = "712" Or DenKbn = "711") Then
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                    Else
                        SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)
                    End If
                End If

                ' This step runs for blank and filled product codes alike, so the visibility of
                ' fields 13 and 15 always follows display setting 3.
                Dim HasuFl As Boolean = MDL_Main.g_Settei.Hyoji_ItemValue(3)    '端数処理
                ' Assumes field 15 uses a CurrencyCellType. Any other cell type makes this cast
                ' fail, and the failure ends up in the catch below.
                Dim cell_sur As CurrencyCellType = CType(Me.spd1_Main.Cells(PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu).CellType, CurrencyCellType)
                cell_sur.NegativeRed = HasuFl
                ' A Transparent fore colour hides the value of fields 15 and 13 without clearing
                ' it, so the value still counts wherever it is read.
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu).ForeColor = If(HasuFl, Color.Black, Color.Transparent)

                Me.spd1_Main.Cells(PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu).ForeColor = If(HasuFl, Color.Black, Color.Transparent)

            End With

        Catch ex As Exception
            ' The catch takes frame 0 of a new StackTrace, which is this method, and adds its type
            ' and name to the message shown in Finally.
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrm.GetMethod.ReflectedType.ToString & vbCrLf & stFrm.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes a running number into the row header of each non-deleted record's first row and
    ''' blanks it for records whose field 0 flag is set, so deleted records leave no gaps in the
    ''' numbering.
    ''' </summary>
    Private Sub SpdReNumber()
        Dim strErrMsg As String = ""
        Try
            Dim I As Integer
            Dim Cnt As Integer
            Dim EndRow As Integer
            EndRow = Me.spd1_Main.RowCount - 1
            ' When rows may be added, the last DanSuu rows form the blank entry record and are
            ' excluded.
            If Me.m_GamenKyoka.RowAdd Then  '入力許可があれば空き行を分スキップする
                EndRow -= Me.m_SpdInfo.DanSuu
            End If

            With Me.m_SpdInfo

                '行見出しを設定
                Cnt = 0
                ' Example: RowCount 10, DanSuu 2 and RowAdd set give EndRow 7, so the loop runs to
                ' 6 and visits I = 0, 2, 4, 6, leaving rows 8 and 9 unnumbered.
                For I = 0 To EndRow - .DanSuu + 1 Step .DanSuu

                    '削除フラグ
                    If SpdComm.GetCellValue_Boolean(Me.spd1_Main, I + .Fld(0).Dan, .Fld(0).Retu) Then
                        '明細ボディー列
                        Me.spd1_Main.RowHeader.Cells(I, 0).Value = ""
                    Else
                        ' Only non-deleted records advance Cnt, so the next live record continues
                        ' the sequence.
                        Cnt += 1
                        '明細ボディー列(スプレッドのほうで１からに変換されるみたい(0からの場合))
                        Me.spd1_Main.RowHeader.Cells(I, 0).Value = Cnt
                    End If

                Next

            End With

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrm.GetMethod.ReflectedType.ToString & vbCrLf & stFrm.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '指定行の合計行を再計算する
    '戻り値：
    '　　0：正常終了
    '　－100：オーバーフロー発生（エラー要素不明）
    ' その他：エラー
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer
        ' Stays -255 when an exception other than an overflow is caught, which callers see as a
        ' plain error code.
        Dim intRtn As Integer = -255
        Dim strErrMsg As String = ""
        Try

            ' The totals are reset first because the loop rebuilds them from scratch on every
            ' call.
            Me.m_BdTotal.Initialize()

            Dim I As Integer
            Dim EndRow As Integer
            EndRow = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd Then  '入力許可があれば空き行を分スキップする
                EndRow -= Me.m_SpdInfo.DanSuu
            End If

            Dim Sur As Decimal
            Dim bIsOverflow As Boolean
            With Me.m_SpdInfo


                ' Sums field 14 and counts records across all non-deleted records, using the same
                ' bounds and trailing-record skip as SpdReNumber.
                For I = 0 To EndRow - .DanSuu + 1 Step .DanSuu

                    '削除フラグ
                    If SpdComm.GetCellValue_Boolean(Me.spd1_Main, I + .Fld(0).Dan, .Fld(0).Retu) Then
                    Else
                        '数量
                        Sur = SpdComm.GetCellValue_Decimal(Me.spd1_Main, I + .Fld(14).Dan, .Fld(14).Retu)
                        Me.m_BdTotal.LineCnt += 1
                        ' Decimal addition throws OverflowException on overflow, which the
                        ' dedicated catch turns into -100.
                        Me.m_BdTotal.SUR += Sur
                    End If

                Next


                '合計数量
                Me.SetNumericLabelText(Me.lblSurSum, Me.m_BdTotal.SUR)

                '現在合計値をチェック
                bIsOverflow = True
                ' The label has already been updated before this check, so an out-of-range total
                ' is shown until the recovery below recalculates. Example: a total of 10,000,000
                ' is above 9,999,999, so -100 is returned.
                If -9999999 <= Me.m_BdTotal.SUR AndAlso Me.m_BdTotal.SUR <= 9999999 Then
                    bIsOverflow = False
                End If

                If bIsOverflow Then
                    intRtn = -100
                Else
                    intRtn = 0
                End If

            End With

        Catch exOF As OverflowException
            ' An overflow thrown while summing takes the same recovery path as an out-of-range
            ' total.
            intRtn = -100       'オーバーフロー時(このエラーコードはもう使わないように)
        Catch ex As Exception
            'キャッチした例外の処理
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrm.GetMethod.ReflectedType.ToString & vbCrLf & stFrm.GetMethod.Name
        Finally
            ' For -100, any earlier message is replaced with the overflow message. When a record
            ' was given, its quantities are zeroed and the total is rebuilt by a call with the
            ' default -1, so that inner call cannot recurse again. The outer call still returns
            ' -100, and any message from the inner call appears before this one.
            If intRtn = -100 Then
                'オーバーフロー時の後処理
                strErrMsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    'エラーとなった行をゼロクリア
                    Me.ZeroClearWhenOverFlow(PI_FirstRow)
                    '再計算
                    Me.RefreshTotal()
                End If
            End If

            If strErrMsg <> "" Then
                'エラーあり
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns 0 on success, -100 after overflow handling, and -255 on any other error.
        Return intRtn

    End Function

    'オーバーフローする数値が入力された場合、その行の数量・重量を0クリア
    '（オーバーフローすると数量実ログが作成できなくなるため）
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)
        ' Zeroes the quantity-related cells of the record starting at PI_FirstRow: 11 and 12 only
        ' when gunyUSE_IRISU_CASE is Ari, and always 15, 14, 17 and 18. Field 14 is the one
        ' RefreshTotal sums, so its retry sees zero for this record.
        With Me.m_SpdInfo
            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, Decimal.Zero, False)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, Decimal.Zero, False)
            End If

            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, Decimal.Zero, False)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, Decimal.Zero, False)
            '金額
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, Decimal.Zero, False)
            '消費税
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, Decimal.Zero, False)
        End With
    End Sub

    'スプレッドを自動計算する
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal, ByVal PI_CaseSur As Decimal, ByRef PO_Sur As Decimal)
        ' Multiplies the two inputs, rounds the product to FK01.gKetaSUR_SYOSU_CALC decimals with
        ' the UpDown mode, and accepts it only within ±9,999,999. Example: 12 × 3 = 36 is returned
        ' as is.
        Dim strErrMsg As String = ""

        Dim bIsOverflow As Boolean = False
        ' Nothing for a Decimal is 0D, so PO_Sur receives zero when no value is computed.
        Dim dcmSur As Decimal = Nothing
        Try
            '数量
            dcmSur = CType(Com07.COM07_RoundDecimal(PI_IriSur * PI_CaseSur, FK01.gKetaSUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False), Decimal)

            '数値オーバーフローおよび許容値外をチェック
            If -9999999 <= dcmSur AndAlso dcmSur <= 9999999 Then
            Else
                ' An out-of-range result is handled exactly like an OverflowException from the
                ' multiplication.
                bIsOverflow = True
            End If

        Catch exOF As OverflowException
            bIsOverflow = True
        Catch ex As Exception
            'キャッチした例外の処理
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrm.GetMethod.ReflectedType.ToString & vbCrLf & stFrm.GetMethod.Name
        Finally
            If bIsOverflow Then
                ' On overflow the result is reset to zero and the message asks the user to
                ' re-enter both inputs. This replaces any other error text.
                dcmSur = Nothing
                strErrMsg = "数量の自動計算でオーバーフローしました。" & vbCrLf & "入数、ケース数を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                'エラーあり
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' PO_Sur is assigned on every path, including after an error message has been shown.
        PO_Sur = dcmSur
    End Sub


    ''' <summary>
    ''' Computes an amount rounded to whole units with the rounding mode in PI_KngHsuFl, accepting
    ''' results only within ±99,999,999,999. The enum is cast by its numeric value, so both enums
    ''' must keep matching values. Example: 36 × 120.5 = 4338 before any rounding.
    ''' </summary>
    Private Sub AutoCalc_Kin(ByVal PI_GTankaFl As String, ByVal PI_Sur As Decimal, ByVal PI_Jur As Decimal, ByVal PI_Tanka As Decimal, ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Kin As Decimal)
        Dim strErrMsg As String = ""

        Dim bIsOverflow As Boolean = False
        Dim dcmKin As Decimal = Nothing
        Try
            '金額
            If PI_GTankaFl = "K" Then
                ' When PI_GTankaFl is "K", the unit price applies to PI_Jur instead of PI_Sur. Any
                ' other value, including an empty one, uses PI_Sur.
                dcmKin = CType(Com07.COM07_RoundDecimal(PI_Jur * PI_Tanka, 0, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), False), Decimal)
            Else
                dcmKin = CType(Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), False), Decimal)
            End If

            '数値オーバーフローおよび許容値外をチェック
            If -99999999999D <= dcmKin AndAlso dcmKin <= 99999999999D Then
            Else
                ' An out-of-range amount is handled the same way as an OverflowException from the
                ' multiplication.
                bIsOverflow = True
            End If

        Catch exOF As OverflowException
            bIsOverflow = True
        Catch ex As Exception
            'キャッチした例外の処理
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrm.GetMethod.ReflectedType.ToString & vbCrLf & stFrm.GetMethod.Name
        Finally
            If bIsOverflow Then
                ' On overflow the amount falls back to zero and the user is asked to re-enter
                ' quantity and unit price.
                dcmKin = Nothing
                strErrMsg = "金額の自動計算でオーバーフローしました。" & vbCrLf & "数量、単価を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                'エラーあり
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' PO_Kin is always assigned, so the caller gets zero after overflow rather than a stale
        ' amount.
        PO_Kin = dcmKin
    End Sub

End Class
