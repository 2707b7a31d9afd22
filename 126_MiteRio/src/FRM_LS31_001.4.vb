' Builds the supplier ledger in the spreadsheet control: one new worksheet per supplier balance
' row, each copied from the template sheet at index 0. Each supplier balance row is matched to its
' first transaction row by trimmed code, then filtered by the selection conditions. A surviving
' supplier gets a carry-forward row, then detail and slip-total rows as the slip mode allows, then
' a supplier total. m_denKei holds the running per-slip figures and m_sirKei the per-supplier
' figures, and both pass from one slip to the next. The function returns 0 on success and -255
' after any error or cancel, and the Finally block shows any message.
Option Strict Off
Option Explicit On

Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001
    '******************************************************************************
    '処　理　名：仕入先元帳ワークシート作成
    '********************************************************************************

    '現シートに仕入先元帳を作成する。
    Private Function ShowData_S() As Integer
        Dim rtn As Integer = -255
        Dim strErrMsg As String = ""
        Dim DtKyu As DataTable
        Dim DtZan As DataTable
        Dim drKyu As DataRow
        Dim sh As FarPoint.Win.Spread.SheetView         '元帳ワークシート
        Dim i As Integer
        Dim j As Integer

        ' Every failure path sets strErrMsg and jumps to ERROR_EXIT, which leaves rtn at -255.
        ' Control then falls through to the Finally block, which shows the message.
        Try
            DtKyu = m_ds.Tables(0)
            DtZan = m_dsZan.Tables(0)
            sh = spdMain.ActiveSheet

            m_sirKei.SirskCd = "12345678901234567890"

            ' The progress dialog is sized to the number of balance rows. Skipped rows still reach
            ' NextSkip, so each row advances the bar exactly once.
            m_frmSyori.SetBarValue(DtZan.Rows.Count, 0, 0)

            For i = 0 To DtZan.Rows.Count - 1
                drKyu = Nothing
                ' This takes the first transaction row whose trimmed SIHSK_CD equals the balance
                ' row's code. drKyu stays Nothing when the supplier has no transactions.
                For j = 0 To DtKyu.Rows.Count - 1
                    If Trim(DtZan.Rows(i)("SIHSK_CD")) = Trim(DtKyu.Rows(j)("SIHSK_CD")) Then
                        drKyu = DtKyu.Rows(j) : Exit For
                    End If
                Next

                ' In these conditions, And does not short-circuit, so every CDec here is evaluated
                ' even when its flag is False. A DBNull balance therefore raises an exception,
                ' which the Catch reports.
                If m_Joken.Taisyo = MDL_LS31_001.Taisyo.All Then
                    'KanaCdから仕入先[TO]までの[繰越]を出力する
                    If ((drKyu Is Nothing AndAlso CStr(DtZan.Rows(i)("SIHSK_CD")) <> CStr(DtZan.Rows(i)("T_SIHSK_CD"))) And
                        CDec(DtZan.Rows(i)("START_ZAN")) = 0 And CDec(DtZan.Rows(i)("END_ZAN")) = 0 And
                        CDec(DtZan.Rows(i)("MAE_START_ZAN")) = 0 And CDec(DtZan.Rows(i)("MAE_END_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_StartZan0 And CDec(DtZan.Rows(i)("START_ZAN")) = 0 And CDec(DtZan.Rows(i)("MAE_START_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_Hassei0 And drKyu Is Nothing) _
                        OrElse (m_Joken.Jogai_EndZan0 And CDec(DtZan.Rows(i)("END_ZAN")) = 0 And CDec(DtZan.Rows(i)("MAE_END_ZAN")) = 0) _
                        Then
                        ' For example, a supplier with no transactions whose SIHSK_CD equals
                        ' T_SIHSK_CD fails the first test even with all four balances at zero. It
                        ' is then dropped only if an exclusion flag applies.
                        GoTo NextSkip
                    ElseIf ((m_Joken.Jogai_All0 AndAlso drKyu Is Nothing AndAlso CDec(DtZan.Rows(i)("START_ZAN")) = 0) _
                        And CDec(DtZan.Rows(i)("END_ZAN")) = 0 And CDec(DtZan.Rows(i)("MAE_START_ZAN")) = 0 And CDec(DtZan.Rows(i)("MAE_END_ZAN")) = 0) _
                        Then
                        GoTo NextSkip
                    End If
                ElseIf m_Joken.Taisyo = MDL_LS31_001.Taisyo.Mae Then
                    'KanaCdから仕入先[TO]までの前繰及び前払があるデータのみ出力する
                    If ((drKyu Is Nothing AndAlso CStr(DtZan.Rows(i)("SIHSK_CD")) <> CStr(DtZan.Rows(i)("T_SIHSK_CD"))) And
                        CDec(DtZan.Rows(i)("MAE_START_ZAN")) = 0 And
                        CDec(DtZan.Rows(i)("MAE_END_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_StartZan0 And CDec(DtZan.Rows(i)("MAE_START_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_Hassei0 And drKyu Is Nothing) _
                        OrElse (m_Joken.Jogai_EndZan0 And CDec(DtZan.Rows(i)("MAE_END_ZAN")) = 0) _
                        Then
                        GoTo NextSkip
                    ElseIf ((m_Joken.Jogai_All0 AndAlso drKyu Is Nothing AndAlso CDec(DtZan.Rows(i)("MAE_START_ZAN")) = 0) _
                        And CDec(DtZan.Rows(i)("MAE_END_ZAN")) = 0) _
                        Then
                        GoTo NextSkip
                    End If
                Else
                    'KanaCdから仕入先[TO]までの[繰越]を出力する
                    If ((drKyu Is Nothing AndAlso CStr(DtZan.Rows(i)("SIHSK_CD")) <> CStr(DtZan.Rows(i)("T_SIHSK_CD"))) And
                        CDec(DtZan.Rows(i)("START_ZAN")) = 0 And CDec(DtZan.Rows(i)("END_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_StartZan0 And CDec(DtZan.Rows(i)("START_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_Hassei0 And drKyu Is Nothing) _
                        OrElse (m_Joken.Jogai_EndZan0 And CDec(DtZan.Rows(i)("END_ZAN")) = 0) _
                        OrElse (m_Joken.Jogai_All0 AndAlso drKyu Is Nothing AndAlso CDec(DtZan.Rows(i)("START_ZAN")) = 0) _
                        And CDec(DtZan.Rows(i)("END_ZAN")) = 0 _
                        Then
                        GoTo NextSkip
                    End If
                End If
                m_sirKei.Initialize(False, DtZan.Rows(i), 0, 0)

                Dim DenYotuSh As FarPoint.Win.Spread.SheetView         '伝票ワークシート
                '伝票ワークシート作成
                DenYotuSh = Nothing
                ' Serializing the template sheet to XML and loading it back gives an independent
                ' copy. The copy keeps the template's headers and layout for the new supplier
                ' sheet.
                DenYotuSh = DirectCast(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                If DenYotuSh Is Nothing Then
                    strErrMsg = "シートのコピーに失敗しました"
                    GoTo ERROR_EXIT
                End If

                ' The sheet name comes from m_sirKei.KeiNm, passed through
                ' SpdComm.CheckSameSheetNm against the sheets already in spdMain.
                DenYotuSh.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_sirKei.KeiNm, False, 0)
                DenYotuSh.Visible = True
                spdMain.Sheets.Add(DenYotuSh)                               '仕入先元帳ワークシートを作成
                ' The sheet just added is the last one, so making it active points the following
                ' AddRow calls' sheet at it. Clearing RowCount removes any rows copied from the
                ' template but keeps the column headers.
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)  'シートをアクティブにしておく
                spdMain.ActiveSheet.RowCount = 0

                If m_Joken.Bikou_Up = 0 Then
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, C_DSN_COLS_KESINASI_ZANNASI).Text = "直送先名1"
                Else
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, C_DSN_COLS_KESINASI_ZANNASI).Text = "仕入先コード + 仕入先略名"
                End If

                ' Only one balance column header is blanked when just one of the two checkboxes is
                ' set. When neither is set and chkGenKin is checked, no branch runs and the
                ' template header text is left as it was.
                If chkKaiKake.Checked = False AndAlso chkMaeHarai.Checked = True Then
                    spdMain.ActiveSheet.ColumnHeader.Cells(1, 11).Text = " "
                ElseIf chkKaiKake.Checked = True AndAlso chkMaeHarai.Checked = False Then
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, 11).Text = " "
                ElseIf chkKaiKake.Checked = True OrElse chkMaeHarai.Checked = True OrElse chkGenKin.Checked = False Then
                    spdMain.ActiveSheet.ColumnHeader.Cells(1, 11).Text = "買掛残高"
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, 11).Text = "前払残高"
                End If

                '繰越行を出力する
                If AddRowKurikosi(strErrMsg) < 0 Then GoTo ERROR_EXIT

                '仕入先の伝票があれば出力する
                If drKyu Is Nothing Then
                    m_denKei.Initialize(True, Nothing, 0, 0)
                Else
                    ' The first slip starts from the supplier's opening balances.
                    m_denKei.Initialize(True, drKyu, m_sirKei.KaiStartZan, m_sirKei.MaeStartZan)

                    ' The loop below reads forward from the first matching row and stops at the
                    ' first different code. For codes A, A, B, supplier A reads rows 0 and 1, so
                    ' each supplier's rows must be contiguous.
                    Dim idx As Integer = DtKyu.Rows.IndexOf(drKyu)
                    Dim sDataType As Integer = 0
                    Dim sDenpNo As Integer = 0
                    For j = idx To DtKyu.Rows.Count - 1
                        If m_sirKei.SirskCd <> Trim(DtKyu.Rows(j)("SIHSK_CD")) Then Exit For
                        ' A row with the same DATA_TYPE and DATA_NO as the previous row continues
                        ' the same slip. In Denpyo mode such rows only accumulate and add no sheet
                        ' row.
                        If sDataType = CInt(DtKyu.Rows(j)("DATA_TYPE")) And sDenpNo = CInt(DtKyu.Rows(j)("DATA_NO")) Then
                            '伝票内出力なし ＝＞ 伝票集計なのか？
                            If m_Joken.DenKei = MDL_LS31_001.DenpyoKei.Denpyo Then GoTo HENKAN
                            If AddRowMeisai(DtKyu.Rows(j), strErrMsg) >= 0 Then
                                GoTo HENKAN
                            Else
                                GoTo ERROR_EXIT
                            End If
                        End If

                        ' When the row starts a new slip after the first one, the finished slip's
                        ' total is written unless in Meisai mode. CalcAddSirKei runs before
                        ' m_denKei is re-initialized, so it sees the finished slip's state. The
                        ' next slip then starts from the current running balances.
                        If j <> idx Then
                            If m_Joken.DenKei <> MDL_LS31_001.DenpyoKei.Meisai Then
                                If AddRowKei(False, strErrMsg) < 0 Then GoTo ERROR_EXIT
                            End If

                            CalcAddSirKei()
                            m_denKei.Initialize(True, DtKyu.Rows(j), m_sirKei.KaiCurrentZan, m_sirKei.MaeCurrentZan)
                        End If

                        If m_Joken.DenKei <> MDL_LS31_001.DenpyoKei.Denpyo Then
                            '伝票内の明細を出力する
                            If AddRowMeisai(DtKyu.Rows(j), strErrMsg) < 0 Then GoTo ERROR_EXIT
                        End If

HENKAN:
                        '////////////////////////////////////////////////////////////////////
                        '   伝票内の集計処理
                        '////////////////////////////////////////////////////////////////////
                        CalcAddDenKei(DtKyu.Rows(j))
                        ' These keys are stored only after accumulation, so the comparison at the
                        ' top of the loop always looks at the previous row.
                        sDataType = CInt(DtKyu.Rows(j)("DATA_TYPE"))
                        sDenpNo = CInt(DtKyu.Rows(j)("DATA_NO"))
                    Next j
                    ' The last slip has no following row to trigger its total, so it is written
                    ' here.
                    If m_Joken.DenKei <> MDL_LS31_001.DenpyoKei.Meisai Then
                        '伝票合計なので伝票計を出力する
                        If AddRowKei(False, strErrMsg) < 0 Then GoTo ERROR_EXIT
                    End If
                End If

                '// 仕入先計出力
                CalcAddSirKei()
                ' This runs even when drKyu is Nothing. A supplier with no transactions still gets
                ' a carry-forward row and a supplier total.
                If AddRowKei(True, strErrMsg) < 0 Then GoTo ERROR_EXIT

NextSkip:
                'キャンセルクリック
                m_frmSyori.CountUp(1)
                ' DoEvents lets the dialog repaint and register a Cancel click. A cancel ends the
                ' run through ERROR_EXIT with rtn still -255.
                System.Windows.Forms.Application.DoEvents() 'DoEventsでカウントアップを反映
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    GoTo ERROR_EXIT
                End If
            Next i

            For i = 0 To spdMain.Sheets.Count - 1
                ' Every sheet, including the hidden template, keeps its last two rows fixed at the
                ' bottom.
                spdMain.Sheets(i).FrozenTrailingRowCount = 2
            Next i
            spdMain.Sheets(0).Visible = False
            ' Index 1 is the first supplier sheet, if any, since the template at index 0 is hidden.
            If spdMain.Sheets.Count > 1 Then spdMain.ActiveSheetIndex = 1
            rtn = 0
ERROR_EXIT:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this form class and
            ' ShowData_S.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function


End Class
