' Controls the detail grid of a deposit entry screen: it sets which cells of an entry can be
' edited from its deposit kind code, renumbers entry headers while skipping rows flagged by
' DelChk, recomputes the amount total with a range guard, and runs the add-record flow that hands
' work to the bgwKousin background worker. Each entry spans DanSuu grid rows starting at a first
' row, and each field lives at that row plus its Dan offset in column Retu. The scanning loops
' step by DanSuu and leave out the trailing blank input block when m_GamenKyoka.RowAdd is True.
' Most methods collect an error text and show it once in Finally. SubDataInsert runs its checks in
' a fixed order, and on any early exit it fills m_BgKousin with an Err result and calls
' SubAfterKousinBtn itself.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Runtime.InteropServices
Imports System.ComponentModel


Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    ''-------------------------------------------------------------------------------
    ''　画面名称　　 ：入金入力
    ''--------------------------------------------------------------------------------

    '権限を考慮した、画面レイアウト的な構造体

    '画面権限的な構造体

    '現在の編集対象

    '----------------------------------------------------------------------
    ''' <summary>
    ''' 　機能：SpreadのCell状態をセット
    ''' 　備考：
    ''' </summary>
    ''' <param name="PI_FirstRow">(INP) 初めの行(ヘッダ行)</param>
    ''' <param name="PI_IsDoujiSousai">(OPT) 同時相殺の明細入力か否かを指定</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' <history>
    ''' </history>
    '''----------------------------------------------------------------------
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer, Optional ByVal PI_IsDoujiSousai As Boolean = False)
        Dim wstrErrMsg As String = ""
        Dim wstrFUTAI_CD As String

        ' wstrErrMsg stays empty unless the Catch fills it, and Finally shows a box only when it
        ' is non-empty, so a normal run shows nothing.
        Try
            With m_SpdInfo
                ' The deposit kind code (DENKU_CD) is read first because the editable set below depends on it.
                ' Each field sits at PI_FirstRow plus its Dan row offset, in column Retu.
                wstrFUTAI_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.DENKU_CD).Dan, .Fld(FieldId.DENKU_CD).Retu)

                ' Offset detail entry, and any row while FURI_OYA_DATA_NO is nonzero, lock the
                ' amount and bill fields. Only the remark stays open, plus CHECK_MK when
                ' FURI_OYA_DATA_NO is 0.
                If PI_IsDoujiSousai = True Or m_NykOld.FURI_OYA_DATA_NO <> 0 Then
                    '同時相殺明細入力の場合

                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, False)       'ﾁｪｯｸ
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, False) '手形番号
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, False) '手形期日
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, False) '振日
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, False)   '口座
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu, False) '金額
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, False) '仕入先
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.DENKU_RM).Dan, .Fld(FieldId.DENKU_RM).Retu, False) '電区
                    ' CHECK_MK was locked at the top of this branch. The later call here decides
                    ' its final state, so the earlier lock matters only when FURI_OYA_DATA_NO is
                    ' nonzero.
                    If m_NykOld.FURI_OYA_DATA_NO <> 0 Then
                        '振分親データの場合、ﾁｪｯｸ不可
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, False) 'ﾁｪｯｸ
                    Else
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, True) 'ﾁｪｯｸ
                    End If
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.DENKU_RM).Dan, .Fld(FieldId.DENKU_RM).Retu, False) '電区

                    ' In both branches the remark cell is unlocked through Locked and then through
                    ' SetCellState_Editable, so it is editable whatever the deposit kind code is.
                    spd1_Main.Cells(PI_FirstRow + .Fld(FieldId.BIKOU).Dan, .Fld(FieldId.BIKOU).Retu).Locked = False    '備考
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.BIKOU).Dan, .Fld(FieldId.BIKOU).Retu, True)
                Else
                    ' DENKU_RM and CHECK_MK are opened before the Select runs. A Case that sets
                    ' CHECK_MK again overrides this, because the last call on a cell decides its
                    ' state.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.DENKU_RM).Dan, .Fld(FieldId.DENKU_RM).Retu, True) '電区
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, True) 'ﾁｪｯｸ

                    spd1_Main.Cells(PI_FirstRow + .Fld(FieldId.BIKOU).Dan, .Fld(FieldId.BIKOU).Retu).Locked = False    '備考
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.BIKOU).Dan, .Fld(FieldId.BIKOU).Retu, True)

                    ' Codes are matched as exact, case-sensitive strings. An unknown or empty code
                    ' falls to Case Else, which leaves only CHECK_MK editable among the fields set
                    ' per code.
                    Select Case wstrFUTAI_CD
                        ' For these codes every per-code field except SIRSK_RM is opened. For
                        ' example, DENKU_CD "61D" leaves TEG_NO, TEG_YMD, FUR_YMD, KOZA_NM and KIN
                        ' editable.
                        Case "614", "684", "61D", "61F"
                            '現金、小切手、仮受金（売掛金内）、仮受金（買掛金内）
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, True)       'ﾁｪｯｸ
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, True) '手形番号
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, True) '手形期日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, True) '振日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, True)   '口座
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu, True) '金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, False) '仕入先

                        ' KIN is not set in this case or in "618", so it keeps whatever
                        ' editable state the cell already had.
                        Case "613", "610", "611", "683", "680", "681", "61W", "61X"
                            '普通預金定期預金預け内
                            '普預出金、定期元金
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, True)       'ﾁｪｯｸ
                            ' Besides CHECK_MK, only TEG_NO is opened here. For example, "680"
                            ' locks TEG_YMD, FUR_YMD, KOZA_NM and SIRSK_RM.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, True) '手形番号
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, False) '手形期日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, False) '振日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, False)   '口座
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, False) '仕入先

                        Case "618"
                            '普通預金定期預金利息、預かり金利息(分利息) (分利息科目つくったので)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, True)       'ﾁｪｯｸ
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, False) '手形番号
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, False) '手形期日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, False) '振日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, False)   '口座
                            ' "618" is the only code that opens SIRSK_RM. The bill, date and
                            ' account fields stay locked.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, True) '仕入先

                        Case "689"
                            '前受金
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, False)       'ﾁｪｯｸ
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, False) '手形番号
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, False) '手形期日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, False) '振日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, False)   '口座
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu, False) '金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, False) '仕入先

                            '上記以外
                        Case Else
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu, True)       'ﾁｪｯｸ
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, False) '手形番号
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, False) '手形期日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, False) '振日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, False)   '口座
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu, False) '金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, False) '仕入先

                    End Select
                End If
            End With

        Catch ex As Exception
            ' StackFrame(0) is the frame of the method now running, so the message ends with this
            ' class and method name, not the place deeper in the call chain where the exception
            ' arose.
            Dim st As New StackTrace(New StackFrame(0))
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 　機能：
    ''' 　返値：
    ''' 　引数：
    ''' 　備考：
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub SpdReNumber()

        Dim wstrErrMsg As String = ""

        Dim lngMaxRow As Integer
        Dim lngRow As Integer

        Dim blnTorikesi As Boolean
        Dim intNo As Integer = 0

        Try
            ' lngMaxRow is the last row index to scan. With RowAdd the final DanSuu rows are the
            ' blank input block and are excluded.
            lngMaxRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                lngMaxRow = lngMaxRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The upper bound is the first row of the last complete entry. For example, with
                ' RowCount 9, DanSuu 3 and RowAdd True, lngMaxRow is 5 and the loop visits rows 0
                ' and 3, leaving rows 6 to 8 alone.
                For lngRow = 0 To (lngMaxRow - .DanSuu + 1) Step (.DanSuu)
                    blnTorikesi = SpdComm.GetCellValue_Boolean(spd1_Main, lngRow + .Fld(FieldId.DelChk).Dan, .Fld(FieldId.DelChk).Retu)

                    ' A flagged entry gets a blank header and uses no number, so the numbers stay
                    ' consecutive. If the second of three entries is flagged, the headers read 1,
                    ' blank, 2.
                    If blnTorikesi = True Then
                        spd1_Main.RowHeader.Cells(lngRow, 0).Value = ""
                    Else
                        intNo = intNo + 1
                        ' Only the header cell of the entry's first row, in column 0, carries the
                        ' number.
                        spd1_Main.RowHeader.Cells(lngRow, 0).Value = intNo
                    End If
                Next
            End With

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            ' Exit Sub inside Catch still runs Finally, so the error is shown before leaving.
            Exit Sub
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 　機能：スプレッドの合計欄を再計算
    ''' 　備考：
    ''' </summary>
    ''' <returns>0(OK) / Else(NG)</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer

        Dim wDecKIN As Decimal
        Dim wRowCnt As Integer
        Dim wlngMaxRow As Integer
        Dim wBln_ToritukeData_Exist As Boolean
        Dim wBlnOverFlow As Boolean

        ' The -255 preset is what callers get when the general Catch handles an exception. Every
        ' other path overwrites it with 0 or -100.
        RefreshTotal = -255
        Dim wstrErrMsg As String = ""

        Try
            ' Totals are built with +=, so m_BdTotal is initialized on every call before
            ' accumulating.
            m_BdTotal.Initialize()

            wlngMaxRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                wlngMaxRow = wlngMaxRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' These bounds match the ones in SpdReNumber, so the same entries are visited and
                ' the blank input block is skipped.
                For wRowCnt = 0 To (wlngMaxRow - .DanSuu + 1) Step (.DanSuu)

                    wBln_ToritukeData_Exist = SpdComm.GetCellValue_Boolean(spd1_Main, wRowCnt + .Fld(FieldId.DelChk).Dan, .Fld(FieldId.DelChk).Retu)

                    ' Only entries whose DelChk cell is not set add to LineCnt and AmountTotal.
                    If Not (wBln_ToritukeData_Exist) Then
                        wDecKIN = SpdComm.GetCellValue_Decimal(spd1_Main, wRowCnt + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu)
                        With m_BdTotal
                            .LineCnt += 1
                            ' If a Decimal sum goes beyond the range of Decimal, it throws an
                            ' OverflowException, which the Catch below maps to -100.
                            .AmountTotal += wDecKIN
                        End With
                    End If


                Next

            End With

            ' The labels are updated before the range check, so an out-of-range total is shown
            ' before -100 is returned. The recalculation in Finally then rewrites them.
            SetNumericLabelText(TotalAmountLabel, m_BdTotal.AmountTotal)

            SetTougetuKaisyuLabelText(m_Target.NYUDEN_SYU_FL, m_nTougetuKaisyu, m_BdTotal.AmountTotal)

            ' wBlnOverFlow starts True and is cleared only when the total lies within ±99999999999
            ' inclusive. For example, a total of 100000000000 stays flagged and returns -100.
            wBlnOverFlow = True
            With m_BdTotal
                '各項目がOverflowしていないか

                If -99999999999D <= .AmountTotal AndAlso .AmountTotal <= 99999999999D Then
                    wBlnOverFlow = False
                End If

            End With


            If wBlnOverFlow = True Then
                '計算前にオーバーフローしていた場合
                RefreshTotal = -100                      'オーバーフロー
                Exit Function
            Else
                RefreshTotal = 0

            End If

            ' Exit Function inside Try still passes through Finally, where the return value
            ' decides whether the overflow handling runs.
            Exit Function


        Catch oex As OverflowException
            RefreshTotal = -100                      'オーバーフロー
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' On -100 the message is replaced by a fixed text. When PI_FirstRow is 0 or more, that
            ' entry's KIN is zeroed and the total is recomputed with -1, so the inner call cannot
            ' recurse again. Its return value is discarded, and this call still returns -100. The
            ' inner call shows its own box if the total is still out of range.
            If RefreshTotal = -100 Then
                wstrErrMsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal(-1)
                End If
            End If

            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 　機能：オーバーフローとなった列の入金額を0クリア
    ''' 　返値：
    ''' 　引数：PI_FirstRow(IN)：対象明細の先頭行index
    ''' 　備考：
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)
        With m_SpdInfo
            ' PI_FirstRow must be the first row of an entry, because KIN is found at its Dan
            ' offset from there. The value is set to 0 without any check of what was there.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FieldId.KIN).Dan, _
                                                    .Fld(FieldId.KIN).Retu, 0)

        End With

    End Sub

    ''' <summary>
    ''' 　機能：明細追加処理
    ''' 　返値：なし
    ''' 　引数：なし
    ''' 　備考：
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub SubDataInsert(Optional ByVal PI_IsDoujiSousai As Boolean = False)
        Dim wstrErrMsg As String = ""
        Dim wstrKakuninMsg As String = ""
        Dim wctlErrControl As Control = Nothing
        Dim wlngErrRow As Integer = -1
        Dim wintErrCol As Integer = -1
        Dim wBlnSetBgInfoFailure As Boolean = False

        Try
            ' Both flags are cleared first so that values from an earlier run cannot reach the
            ' background task or the failure path. m_nLetDoujiSousai is cleared again before it is
            ' decided.
            _allowSimultaneousDeposit = False
            m_nLetDoujiSousai = False

            CellUpdateFromEditor(btnF5)

            'コントロールを使用不可に
            Me.Enabled = False

            ' The operation log records the billing customer code and the slip date text before
            ' any check, so the log line is written even when a later step rejects the add.
            Dim wInfo As String = "請求先コード: " & txtTokskCd.Text & ", " & "伝票日付: " & txtDenYmd.Text.Trim()
            FK01.FK01_WriteOpeLog("追加", wInfo)


            'スプレッド行削除チェック
            If PI_IsDoujiSousai = False AndAlso m_Target.NYUDEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.MaeFuri Then

                ' The automatic delete check is skipped for offset detail entry and when
                ' NYUDEN_SYU_FL is MaeFuri.
                If SpdAutoDelChk(wstrErrMsg) <> 0 Then
                    ' Each early Exit Sub leaves wBlnSetBgInfoFailure False, so Finally sends
                    ' wstrErrMsg to SubAfterKousinBtn as an Err result.
                    Exit Sub
                End If
            End If

            '明細読込
            If ReadSpdToList(wstrErrMsg) <> 0 Then
                Exit Sub
            End If

            'エラーチェック(項目・レコード整合性のみ)
            If ValidateEntry(wctlErrControl, wlngErrRow, wintErrCol, wstrErrMsg) <> 0 Then
                ' On failure ValidateEntry also supplies a control, row and column. Finally copies
                ' them into FocusCtl, FocusRow and FocusCol.
                Exit Sub
            End If

            '項目読込
            If ReadHdControlsToStruct(wstrErrMsg) <> 0 Then
                Exit Sub
            End If


            '部の追加
            If UpdateBdList(wstrErrMsg) <> 0 Then
                Exit Sub
            End If

            '請求締チェック
            If Trim(m_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then

                ' These are string comparisons, so the dates are ordered character by character. A
                ' confirmed billing date on or after txtSimeYmd.Text blocks the add outright.
                Dim wstrSeiqKakuteiYmd As String = Com06.Com06_99toDD(m_Toksk.SEIQ_KAKUTEI_YMD)
                Dim wstrDenYmd As String = txtSimeYmd.Text
                Dim wstrDenYmdf As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                If wstrSeiqKakuteiYmd >= wstrDenYmd Then
                    ' The text is appended to wstrErrMsg, and Exit Sub then reports it through the
                    ' failure path in Finally.
                    wstrErrMsg &= (wstrDenYmdf & "の請求確定済みのため、登録できません。")
                    Exit Sub
                End If
            End If


            If Trim(m_Toksk.SEIQ_SIM_YMD) <> "" Then

                ' Unlike the confirmed date, a billing closing date on or after the entered date
                ' only asks the user to confirm.
                Dim wstrSeiqSimYmd As String = Com06.Com06_99toDD(m_Toksk.SEIQ_SIM_YMD)
                Dim wstrDenYmd As String = txtSimeYmd.Text
                Dim wstrDenYmdf As String = txtSimeYmd.DisplayText

                ' When the dates are equal, both SEIQ_FL and SEK_PRN_FL choose the wording. When
                ' the closing date is later, only SEK_PRN_FL does. For example, equal dates with
                ' SEIQ_FL 1 and SEK_PRN_FL 1 ask the user to redo both the closing and the invoice
                ' issue.
                If wstrSeiqSimYmd >= wstrDenYmd Then        'VB6_20160102 >=に変更

                    If wstrSeiqSimYmd = wstrDenYmd Then

                        If m_Toksk.SEIQ_FL = 1 Then

                            If m_Toksk.SEK_PRN_FL = 0 Then
                                wstrKakuninMsg = wstrKakuninMsg & wstrDenYmdf & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & wstrDenYmdf & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                wstrKakuninMsg = wstrKakuninMsg & wstrDenYmdf & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & wstrDenYmdf & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If

                        Else
                            If m_Toksk.SEK_PRN_FL = 0 Then
                                '請求書未発行
                                wstrKakuninMsg = wstrKakuninMsg & wstrDenYmdf & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & wstrDenYmdf & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else

                                wstrKakuninMsg = wstrKakuninMsg & wstrDenYmdf & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & wstrDenYmdf & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If

                    ElseIf m_Toksk.SEK_PRN_FL = 0 Then
                        '請求書未発行
                        wstrKakuninMsg = wstrKakuninMsg & wstrDenYmdf & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & wstrDenYmdf & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                    Else
                        wstrKakuninMsg = wstrKakuninMsg & wstrDenYmdf & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & wstrDenYmdf & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                    End If

                End If

                If wstrKakuninMsg <> "" Then
                    '確認メッセージを出力する必要あり
                    Select Case MessageBox.Show(wstrKakuninMsg & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                        Case System.Windows.Forms.DialogResult.Yes
                            '登録ボタンが選択されたので処理を進める

                        Case Else
                            ' Declining leaves wstrErrMsg empty, yet Finally still calls
                            ' SubAfterKousinBtn with an Err result and no message text.
                            Exit Sub
                    End Select
                End If

            End If

            '----------------------------------------------------------------
            '同時消込許可チェック
            '　条件：(1)前受登録じゃない
            '　　　：(2)外国フラグ = 0
            '----------------------------------------------------------------
            If m_Target.NYUDEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.Maeuke Then
                ' _allowSimultaneousDeposit becomes True only when all four nested conditions
                ' hold.
                If m_Toksk.GAIKOKU_FL = 0 Then
                    If gunyUSE_NYUKN_KESI = FKDef.genmKyokaKbn.Ari Then
                        If FK01_Kengen_CanUse(_nykKsiPermissionKind) = True Then
                            '同時消込を許諾
                            _allowSimultaneousDeposit = True

                        End If
                    End If
                End If
            End If

            m_nLetDoujiSousai = False

            If PI_IsDoujiSousai = False Then
                If FK01_Kengen_CanAdd(_shaInpPermissionKind) = True Then
                    ' m_nLetDoujiSousai becomes True only for entry that is not offset detail
                    ' entry, with add permission, and when m_DoujiSousai holds more than one
                    ' element.
                    If m_DoujiSousai.Length > 1 Then
                        m_nLetDoujiSousai = True
                    End If
                End If
            End If

            '背景更新情報セット
            With m_BgKousin
                .Initialize()

                ' The task type mirrors PI_IsDoujiSousai. The failure path in Finally repeats the
                ' same choice.
                If PI_IsDoujiSousai = True Then
                    .TaskType = bgKousinType.DataInsert_DoujiSousai
                Else
                    .TaskType = bgKousinType.DataInsert
                End If

                .MntYmd = gcnnMain.GetSvrTime(False)

            End With
            m_BgKick_WithWait.Initialize()


            ' RunWorkerAsync returns once the work is started. The flag is set only if that call
            ' does not throw, so True here means the hand-off succeeded and Finally does nothing.
            ' If the worker is already busy, the call throws and the failure path runs instead.
            bgwKousin.RunWorkerAsync()
            wBlnSetBgInfoFailure = True


            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' The failure path initializes m_BgKousin and marks it Err. When the failure did not
            ' come from ValidateEntry, the focus fields keep their defaults of -1 and Nothing.
            If wBlnSetBgInfoFailure = False Then
                '背景処理に情報セットできず処理終了
                '　プロパティに失敗情報をセット
                '　SubAfterKousinBtn実行
                With m_BgKousin
                    .Initialize()
                    If PI_IsDoujiSousai = True Then
                        .TaskType = bgKousinType.DataInsert_DoujiSousai
                    Else
                        .TaskType = bgKousinType.DataInsert
                    End If

                    .Result = bgKousinResult.Err

                    .ErrMsg = wstrErrMsg

                    .FocusRow = wlngErrRow
                    .FocusCol = wintErrCol
                    .FocusCtl = wctlErrControl
                End With

                ' No background work was started on this path, so the follow-up routine runs
                ' directly on this thread.
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

End Class
