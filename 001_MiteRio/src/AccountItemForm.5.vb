' Loads the account-item master lists for five voucher categories into VoucherCategories, then
' renders one category's list into the Spread sheet with the same index. Read_C84_DAIJIN fills
' each category's AccountItems. For items not yet in the master, it also fills company, period
' division and voucher code, and derives the debit and credit subsidiary flags. SetSpdFromList
' reads those same items back and writes, for each one, a block of DanSuu rows of codes, names and
' ■/□ marks. It then locks deleted or read-only cells and moves the cursor to the first editable
' cell. Both methods return 0 on success and -255 on any failure, with details in PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class AccountItemForm
    Inherits FRM_COM01_001

    '==========================================================================================
    '　機能：科目リスト取得
    '　引数：PO_ErrMsg .... (O) エラーメッセージ
    ' 　備考
    '==========================================================================================
    Private Function Read_C84_DAIJIN(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 for every early return and for any exception; only the last step of the Try
        ' sets 0.
        Dim RtnCode As Integer = -255

        Try
            ' Cleared first, so after a failure PO_ErrMsg holds only what GetMstLst or the Catch
            ' block wrote. The five loads run in order, and the first negative result ends the
            ' method, so later categories keep their previous lists.
            PO_ErrMsg = ""

            '*************************************
            '売上データ
            '*************************************
            If m_clsDaijin.GetMstLst("5", g_nTenkiKbn, VoucherCategories(DenBnrIdx.Uri).AccountItems, PO_ErrMsg, "") < 0 Then Return RtnCode

            '*************************************
            '仕入データ
            '*************************************
            If m_clsDaijin.GetMstLst("1", g_nTenkiKbn, VoucherCategories(DenBnrIdx.Purchase).AccountItems, PO_ErrMsg, "") < 0 Then Return RtnCode


            '*************************************
            '入金データ
            '*************************************
            If m_clsDaijin.GetMstLst("6", g_nTenkiKbn, VoucherCategories(DenBnrIdx.Receipt).AccountItems, PO_ErrMsg, "") < 0 Then Return RtnCode


            '*************************************
            '支払データ
            '*************************************
            If m_clsDaijin.GetMstLst("3", g_nTenkiKbn, VoucherCategories(DenBnrIdx.Payment).AccountItems, PO_ErrMsg, "") < 0 Then Return RtnCode

            '*************************************
            '一般データ
            '*************************************
            If m_clsDaijin.GetMstLst("9", g_nTenkiKbn, VoucherCategories(DenBnrIdx.Automatic).AccountItems, PO_ErrMsg, "") < 0 Then Return RtnCode

            '2重払用科目データ作成（入力可能なもの）
            Dim LD_DaijinKmk As CLS_C84_Daijin.DaijinAccountItem
            ' Indices 0 to 4 are treated as the five categories loaded above. Each list is walked
            ' in full, and only items whose ExistFlg is False are changed.
            For ii As Integer = 0 To 4
                With VoucherCategories(ii)
                    For LI_Col As Integer = 0 To .AccountItems.Count - 1

                        ' The item is read into a local, edited, and stored back at the same index
                        ' at the end of each pass.
                        LD_DaijinKmk = .AccountItems(LI_Col)

                        'マスタ登録データ
                        If LD_DaijinKmk.ExistFlg = False Then

                            ' Items not found in the master get their keys here: company code, the
                            ' current period division, and the voucher code taken from the C06
                            ' voucher code.
                            LD_DaijinKmk.KAISYA_CD = FK01.gstrKaiCd  '会社コード
                            LD_DaijinKmk.TENKI_KBN = g_nTenkiKbn  '転期区分
                            LD_DaijinKmk.DENKU_CD = LD_DaijinKmk.C06_DENKU_CD   '伝区コード

                            ' TENKI_KBN was just set from g_nTenkiKbn, so this branches on the
                            ' global period division. For 2 or 4, only the listed voucher codes
                            ' take flags from C06_UTIWAKE_FL; for any other value, every
                            ' unregistered item does. Example: g_nTenkiKbn 4, code "380" with Both
                            ' gives 1/1, while "390" gives 0/0.
                            Select Case LD_DaijinKmk.TENKI_KBN
                                Case 2, 4           '仕入・入金
                                    ' Trimmed so that codes padded with spaces still match the
                                    ' literal list.
                                    Select Case Trim(LD_DaijinKmk.DENKU_CD)
                                        Case "610", "611", "613", "614",
                                             "680", "681", "683", "684",
                                             "61D", "61F", "61W", "61X",
                                             "310", "311", "313", "314",
                                             "380", "381", "383", "384"
                                            '2重払状態によって、入力位置を特定する
                                            Select Case LD_DaijinKmk.C06_UTIWAKE_FL
                                                ' Kari enables only the debit subsidiary entry, Kasi
                                                ' only the credit one, and Both enables the two.
                                                Case FKDef.genmUtiwakeFl.Kari '借方
                                                    LD_DaijinKmk.KARI_HJO_FL = 1
                                                    LD_DaijinKmk.KASI_HJO_FL = 0
                                                Case FKDef.genmUtiwakeFl.Kasi   '貸方
                                                    LD_DaijinKmk.KARI_HJO_FL = 0
                                                    LD_DaijinKmk.KASI_HJO_FL = 1
                                                Case FKDef.genmUtiwakeFl.Both   '両方
                                                    LD_DaijinKmk.KARI_HJO_FL = 1
                                                    LD_DaijinKmk.KASI_HJO_FL = 1
                                                ' Any other C06_UTIWAKE_FL value clears both flags
                                                ' rather than leaving the earlier values.
                                                Case Else
                                                    LD_DaijinKmk.KARI_HJO_FL = 0
                                                    LD_DaijinKmk.KASI_HJO_FL = 0
                                            End Select
                                        ' Voucher codes outside the list never get subsidiary
                                        ' entry under period division 2 or 4, whatever their
                                        ' C06_UTIWAKE_FL says.
                                        Case Else
                                            LD_DaijinKmk.KARI_HJO_FL = 0
                                            LD_DaijinKmk.KASI_HJO_FL = 0
                                    End Select

                                ' Every period division other than 2 and 4 applies the
                                ' C06_UTIWAKE_FL mapping to all voucher codes.
                                Case Else   '一般
                                    '2重払状態によって、入力位置を特定する
                                    Select Case LD_DaijinKmk.C06_UTIWAKE_FL
                                        Case FKDef.genmUtiwakeFl.Kari '借方
                                            LD_DaijinKmk.KARI_HJO_FL = 1
                                            LD_DaijinKmk.KASI_HJO_FL = 0
                                        Case FKDef.genmUtiwakeFl.Kasi   '貸方
                                            LD_DaijinKmk.KARI_HJO_FL = 0
                                            LD_DaijinKmk.KASI_HJO_FL = 1
                                        Case FKDef.genmUtiwakeFl.Both   '両方
                                            LD_DaijinKmk.KARI_HJO_FL = 1
                                            LD_DaijinKmk.KASI_HJO_FL = 1
                                        Case Else
                                            LD_DaijinKmk.KARI_HJO_FL = 0
                                            LD_DaijinKmk.KASI_HJO_FL = 0
                                    End Select
                            End Select

                        End If

                        ' Written back for every item, so items with ExistFlg True are stored
                        ' unchanged.
                        .AccountItems(LI_Col) = LD_DaijinKmk
                    Next

                End With
            Next


            ' Reached only after all five loads succeeded and all five lists were processed.
            RtnCode = 0

        Catch ex As System.Exception
            ' Frame 0 of a trace taken here is this method, so the message ends with this class
            ' name and this method name. RtnCode stays -255.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    '==========================================================================================
    '　機能：科目リストからSPREAD設定処理
    '　引数：PI_DenBnrIdx... (I) 伝票分割区分
    '       PO_ErrMsg    .... (O) エラーメッセージ
    ' 　備考
    '==========================================================================================
    Private Function SetSpdFromList(ByVal PI_DenBnrIdx As DenBnrIdx, ByRef PO_ErrMsg As String) As Integer

        ' Scratch display string, reused in turn for the cash/credit label, the edit-button text,
        ' the ■/□ marks and the formatted codes.
        Dim LS_GenKake As String    '表示用現掛
        Dim LI_DanCnt As Integer    '段加算

        Dim RtnCode As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Removes all existing rows first, so a repeated call rebuilds the sheet rather than
            ' appending to it. With an empty list the sheet stays empty.
            SpreadControl.Sheets(PI_DenBnrIdx).RowCount = 0

            With m_SpdInfo

                For Ii As Integer = 0 To VoucherCategories(PI_DenBnrIdx).AccountItems.Count - 1

                    ' Appends a new block at the current end of the sheet, labelled with the
                    ' 1-based item number.
                    SpdComm2.AddNewRow(m_SpdInfo, SpreadControl.Sheets(PI_DenBnrIdx), SpreadControl.Sheets(PI_DenBnrIdx).RowCount, SpdComm2.cellBorderType.Meisai_Top, CStr(Ii + 1))   '305 add 行数を追加する処理変更

                    ' Cell rows are computed from the item index, not from RowCount, so they line
                    ' up only if each AddNewRow call adds exactly DanSuu rows. Example: DanSuu 2,
                    ' item 3 starts at row 6, and a field with Dan 1 goes to row 7.
                    LI_DanCnt = Ii * .DanSuu

                    '伝票区分
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.DENKU_CD).Dan, .Fld(FieldId.DENKU_CD).Retu, VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).DENKU_CD, False)
                    '伝区名称
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.DENKU_RM).Dan, .Fld(FieldId.DENKU_RM).Retu, VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).C06_DENKU_RM, False)

                    '現掛区分
                    Select Case VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).C06_GENKAKE_FL
                        ' Kake shows 掛 and Cash shows 現金. Mae shows 前受 when C06_MUKE_FUGO is
                        ' nonzero and 前払 when it is zero. Any other value leaves the cell empty.
                        Case FKDef.genmGenKakeFl.Kake
                            LS_GenKake = "掛"
                        Case FKDef.genmGenKakeFl.Cash
                            LS_GenKake = "現金"
                        Case FKDef.genmGenKakeFl.Mae
                            If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).C06_MUKE_FUGO <> 0 Then
                                LS_GenKake = "前受"
                            Else
                                LS_GenKake = "前払"
                            End If

                        Case Else
                            LS_GenKake = ""
                    End Select


                    '現掛区分
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.GENKAKE_FL_NM).Dan, .Fld(FieldId.GENKAKE_FL_NM).Retu, LS_GenKake, False)
                    '編集
                    If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).DelChk = True Then
                        LS_GenKake = ""
                    Else
                        LS_GenKake = "編集"
                    End If
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.EdtBtn).Dan, .Fld(FieldId.EdtBtn).Retu, LS_GenKake, False)

                    '再２重払区分
                    SpdComm.SetCellValue_Boolean(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.DelChk).Dan, .Fld(FieldId.DelChk).Retu, VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).DelChk, False)

                    ' Only a flag value of exactly 1 shows ■; 0 or any other value shows □. The
                    ' same rule is used for all four flag columns below.
                    If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).KARI_BMN_FL = 1 Then
                        LS_GenKake = "■"
                    Else
                        LS_GenKake = "□"
                    End If
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KARI_BMN_FL).Dan, .Fld(FieldId.KARI_BMN_FL).Retu, LS_GenKake, False)

                    With VoucherCategories(PI_DenBnrIdx).AccountItems(Ii)
                        ' Blank or all-space codes show as empty. Other codes are trimmed and
                        ' right-aligned to width 4, so "12" becomes "  12", and longer codes are
                        ' not cut.
                        If Trim(.KARI_BMN) = "" Then
                            LS_GenKake = ""
                        Else
                            LS_GenKake = .KARI_BMN.Trim.PadLeft(4)
                        End If
                    End With
                    '借方部門
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KARI_BMN).Dan, .Fld(FieldId.KARI_BMN).Retu, LS_GenKake, False)

                    With VoucherCategories(PI_DenBnrIdx).AccountItems(Ii)
                        If Trim(.KARI_KMK) = "" Then
                            LS_GenKake = ""
                        Else
                            LS_GenKake = .KARI_KMK.Trim.PadLeft(4)
                        End If
                    End With
                    '借方科目
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KARI_KMK).Dan, .Fld(FieldId.KARI_KMK).Retu, LS_GenKake, False)

                    If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).KARI_HJO_FL = 1 Then
                        LS_GenKake = "■"
                    Else
                        LS_GenKake = "□"
                    End If
                    '借方補助
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KARI_HJO_FL).Dan, .Fld(FieldId.KARI_HJO_FL).Retu, LS_GenKake, False)

                    With VoucherCategories(PI_DenBnrIdx).AccountItems(Ii)
                        If Trim(.KARI_HJO) = "" Then
                            LS_GenKake = ""
                        Else
                            LS_GenKake = .KARI_HJO.Trim.PadLeft(4)
                        End If
                    End With
                    '借方補助ｺｰﾄﾞ
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KARI_HJO).Dan, .Fld(FieldId.KARI_HJO).Retu, LS_GenKake, False)

                    If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).KASI_BMN_FL = 1 Then
                        LS_GenKake = "■"
                    Else
                        LS_GenKake = "□"
                    End If
                    '貸方部門FLG
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KASI_BMN_FL).Dan, .Fld(FieldId.KASI_BMN_FL).Retu, LS_GenKake, False)

                    With VoucherCategories(PI_DenBnrIdx).AccountItems(Ii)
                        If Trim(.KASI_BMN) = "" Then
                            LS_GenKake = ""
                        Else
                            LS_GenKake = .KASI_BMN.Trim.PadLeft(4)
                        End If
                    End With
                    '貸方部門
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KASI_BMN).Dan, .Fld(FieldId.KASI_BMN).Retu, LS_GenKake, False)

                    With VoucherCategories(PI_DenBnrIdx).AccountItems(Ii)
                        If Trim(.KASI_KMK) = "" Then
                            LS_GenKake = ""
                        Else
                            LS_GenKake = .KASI_KMK.Trim.PadLeft(4)
                        End If
                    End With
                    '貸方科目
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KASI_KMK).Dan, .Fld(FieldId.KASI_KMK).Retu, LS_GenKake, False)

                    If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).KASI_HJO_FL = 1 Then
                        LS_GenKake = "■"
                    Else
                        LS_GenKake = "□"
                    End If
                    '貸方補助
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KASI_HJO_FL).Dan, .Fld(FieldId.KASI_HJO_FL).Retu, LS_GenKake, False)

                    With VoucherCategories(PI_DenBnrIdx).AccountItems(Ii)
                        If Trim(.KASI_HJO) = "" Then
                            LS_GenKake = ""
                        Else
                            LS_GenKake = .KASI_HJO.Trim.PadLeft(4)
                        End If
                    End With
                    '貸方補助ｺｰﾄﾞ
                    SpdComm.SetCellValue_String(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt + .Fld(FieldId.KASI_HJO).Dan, .Fld(FieldId.KASI_HJO).Retu, LS_GenKake, False)

                    '削除行の背景色を変更
                    If VoucherCategories(PI_DenBnrIdx).AccountItems(Ii).DelChk = True Then
                        ' Locks every row of the block, but only the columns right of DelChk
                        ' up to ColCnt_Dsp - 1. Columns up to and including DelChk keep their
                        ' state.
                        For LI_DelIdx As Integer = LI_DanCnt To LI_DanCnt + m_SpdInfo.DanSuu - 1

                            ' The first column locked is the one just right of the deletion
                            ' checkbox, so the checkbox itself stays usable on a deleted row.
                            For LI_LenBTC As Integer = m_SpdInfo.Fld(FieldId.DelChk).Retu + 1 To m_SpdInfo.ColCnt_Dsp - 1

                                '指定セルを入力不可
                                SpdComm.SetCellState_Editable(SpreadControl.Sheets(PI_DenBnrIdx), LI_DelIdx, LI_LenBTC, False)

                            Next LI_LenBTC

                        Next

                        '色設定
                        SpreadControl.Sheets(PI_DenBnrIdx).Cells(LI_DanCnt, m_SpdInfo.Fld(FieldId.DelChk).Retu + 1, LI_DanCnt + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                    End If

                    ' Runs for every block, deleted or not, after its values and any deleted-row
                    ' locking have been set, with the block's first row as the argument.
                    Call Me.SpdSetCellState_OneLine(SpreadControl.Sheets(PI_DenBnrIdx), LI_DanCnt)
                Next

                ' When m_GamenKyoka.EditValue is False, the whole sheet is made read-only,
                ' including blocks that were left editable above.
                If m_GamenKyoka.EditValue = False Then

                    With SpreadControl.Sheets(PI_DenBnrIdx)

                        ' The guard skips an empty sheet, where RowCount - 1 would give an invalid
                        ' range of -1.
                        If .RowCount > 0 Then

                            .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                            SpdComm.SetCellState(SpreadControl.Sheets(PI_DenBnrIdx), 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)

                        End If

                    End With

                End If


                ' With no rows, neither the active sheet nor the cursor is changed.
                If SpreadControl.Sheets(PI_DenBnrIdx).RowCount > 0 Then

                    SpreadControl.ActiveSheetIndex = PI_DenBnrIdx

                    ' 最初の入力セルをアクティブにする
                    With SpreadControl

                        Dim LI_ActRow As Integer = 0
                        Dim LI_ActCol As Integer = 0
                        With .ActiveSheet
                            ' Starts the cursor at the first cell outside the frozen rows and
                            ' columns, or at 0,0 when nothing is frozen, and scrolls it to the
                            ' top-left.
                            If .FrozenRowCount > 0 Then
                                LI_ActRow = .FrozenRowCount
                            End If
                            If .FrozenColumnCount > 0 Then
                                LI_ActCol = .FrozenColumnCount
                            End If
                            Call .SetActiveCell(LI_ActRow, LI_ActCol)
                        End With
                        Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    End With

                    With SpreadControl

                        ' Searches from 0,0 for the first editable cell and stores it in m_curRow
                        ' and m_curCol. The cursor moves there and is scrolled into view only as
                        ' far as needed.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                        Call .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    End With
                End If

            End With

            ' Reached only after every item was written and the lock and cursor steps finished;
            ' with an empty list the result is still 0.
            RtnCode = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            ' Same message format as in Read_C84_DAIJIN, ending with this method's class and name.
            ' The sheet may then hold only part of the list.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        End Try

        ' 0 on success and -255 after an exception; callers must check for a negative value to
        ' catch failure.
        Return RtnCode

    End Function

End Class
