' This partial form class sets up records in a FarPoint Spread detail grid, controls the footer
' totals and reacts when a record's delete check changes. Each record spans m_SpdInfo.DanSuu
' physical rows, and a field n sits at row offset Fld(n).Dan and column Fld(n).Retu, so every
' method adds that offset to the record's first row. SpdAddNewRow formats a new record and seeds
' its denku from m_Denku at m_nInitDenkuIdx. SpdInput_On_DelChk greys out or restores a record,
' then renumbers the grid and refreshes subtotals. SetFooterPropaties sums discounts from
' g_TotalByZeirit and picks which footer items show, based on tax mode and the foreign flag.
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Data.SqlClient

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ' Spreadの構造体

    '画面項目構造体

    '初期表示量構造体

    'Tokskマスタ読み込み構造体

    '伝区マスタの読み込み 11/09 Add

    '初期表示する伝区の位置

    '普通指定の行追加
    ' Module = spd入力コントロール
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        ' strErrMsg stays empty unless the Catch fills it, so the Finally shows a message box only
        ' after a failure, and no exception reaches the caller.
        Dim strErrMsg As String = ""

        Try
            'Spdの行追加基本処理
            SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")
            '単位の小数点桁(単価、金額)
            CType(spd1_Main.Cells(PI_RowPos + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA
            CType(spd1_Main.Cells(PI_RowPos + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA
            '伝区
            SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu, m_Denku(m_nInitDenkuIdx).DENKU_CD, False)
            '伝区名称
            SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu, m_Denku(m_nInitDenkuIdx).DENKU_RM, False)

            '最終行の削除ボタンは非表示
            If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' The delete check (field 0) is unlocked only when deletion is allowed and the
                ' record does not start in the last DanSuu rows. With RowCount 12 and DanSuu 3, a
                ' record at row 6 is unlocked, while row 9 fails 9 < 9 and stays locked.
                spd1_Main.Cells(PI_RowPos + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu).Locked = False
                SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, True)
            Else
                ' Locked and the editable state are set together, so the cell's behaviour and its
                ' look stay in step.
                spd1_Main.Cells(PI_RowPos + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu).Locked = True
                SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, False)
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside this method is this method itself, so the
            ' message names this class and method.
            Dim stTrace As StackTrace = New System.Diagnostics.StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                       stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>フッダものの制御をする</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ返し用</param>
    ''' <returns> 0:正常    0以外:異常</returns>
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer
        ' -255 survives only when the Try fails before its end, so any nonzero return means
        ' failure and PO_ErrMsg holds the text.
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""


            '値引き計の集計
            With txtNebiki
                ' The total restarts at 0 and adds KIN_Neb from each tax-rate entry; entries of
                ' 100 and 50 give 150, with the control set to the Negative value sign.
                .Value = 0
                .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative

                For ii As Integer = 0 To g_TotalByZeirit.Count - 1
                    .Value += g_TotalByZeirit(ii).KIN_Neb
                Next

                ' Modified is cleared after the programmatic total, as is done for txtZeiSum
                ' below.
                .Modified = False
            End With

            '外税計の集計
            With txtZeiSum
                ' txtZeiSum is only zeroed here, never summed; the Select below decides just its
                ' caption, side button and visibility.
                .Value = 0
                .Modified = False
            End With

            ' DenSoto and DenMeisaiSoto share the 外税計 caption, DenUti uses 内税計, and any other mode
            ' hides both the label and the box. The side button is enabled only in the first two
            ' branches.
            Select Case m_Target.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    With lblZeiSum_Title
                        .Text = "外税計"
                        .Visible = True
                    End With
                    With txtZeiSum
                        .ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With
                Case FKDef.genmTaxProcFl.DenUti
                    With lblZeiSum_Title
                        .Text = "内税計"
                        .Visible = True
                    End With
                    With txtZeiSum
                        .ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With
                Case Else
                    '消費税課税区分ﾄﾞﾛｯﾌﾟの「0：税込なし」の制御
                    '外税計
                    With lblZeiSum_Title
                        .Text = ""
                        .Visible = False
                    End With
                    With txtZeiSum
                        .ReadOnly = True
                        .Visible = False
                    End With
            End Select


            '請求金額
            lblInpKinSum_Title.Visible = True
            lblInpKinSum.Visible = True

            '値引計
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                lblNebiki_Title.Visible = False
                txtNebiki.Visible = False
            Else
                lblNebiki_Title.Visible = True
                txtNebiki.Visible = True
            End If

            'チャージ対象外消費税計
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                lblZeiOffGokeiKin_Title.Visible = True
                lblZeiOffGokeiKin.Visible = True
            Else
                lblZeiOffGokeiKin_Title.Visible = False
                lblZeiOffGokeiKin.Visible = False
            End If

            '外貨合計
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                lblGokeiGaika_Title.Visible = True
                lblGokeiGaika.Visible = True
            Else
                lblGokeiGaika_Title.Visible = False
                lblGokeiGaika.Visible = False
            End If

            ' Success is recorded only after every visibility step has run.
            nRtn = 0

        Catch ex As Exception
            Dim stTrace As StackTrace = New System.Diagnostics.StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                       stFrame.GetMethod.Name
        End Try

        Return nRtn
    End Function

    ''' <summary>Spdで削除チェックが入った時の処理</summary>
    ''' <param name="PI_FirstRow">キーの先頭行数</param>
    ''' <remarks>Module = spd入力コントロール</remarks>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim strErrMsg As String = ""

        ' Both branches fall through to SpdReNumber and RefreshTotal, so numbering and subtotals
        ' are rebuilt whether the check was set or cleared.
        Try
            '削除チェック入った行の背景色をグレーに
            With m_SpdInfo
                '対象行が削除対象の場合
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu) = True Then
                    'spd明細の編集不可
                    For ix As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        ' Every physical row of the record is covered, from the column after the
                        ' delete check through the last displayed column. The check itself stays
                        ' editable so the user can clear it again.
                        For ii As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, ix, ii, False)
                        Next
                    Next
                    '別途チェックボックスはオフ不可
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu).Locked = True

                    ' The same block, spanning all DanSuu rows, gets the deleted-row colour in one
                    ' range call.
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    ' On unchecking, the block first returns to the locked colour, then
                    ' SpdSetCellState_OneLine re-applies the record's per-cell states.
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor

                    '表示用セルのロック設定
                    Me.SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With

            'SPD行番号の再採番
            SpdReNumber()

            '--------------------------------------
            '小計行更新
            '--------------------------------------
            Call RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            ' This uses the same error capture as the other methods: the message is shown in the
            ' Finally, and the exception is not rethrown.
            Dim stTrace As StackTrace = New System.Diagnostics.StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                       stFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
