' Loads and displays the change history of one production slip on this form. SubModeRirekiDsp and
' SubModeQuickDsp each clear the screen with HensuuClear_On_DataInput, then run a check function
' that fills the shared list m_Rireki through the read functions. After that they show a record
' from the list and switch the screen mode through SubChangeMode. ErrCheck_1 reads every log
' header for m_nDataNo, oldest first, and then appends the current header, so the list runs from
' oldest to newest. ErrCheck_QuickDsp reads only the current header and falls back to deletion
' logs when none exists. Each header read also loads that header's body rows into its Bd list, and
' each read returns 0 on success, 15 when the adapter call returns Com01Err.Inv, and a negative
' value otherwise.
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class LotSlipEntryForm
    Inherits FRM_COM01_001

    ' Mode定義

    ' その他項目

    Private Sub SubModeRirekiDsp()

        ' strErrMsg collects any error from the checks or the Catch block. The Finally block shows
        ' it once, so every early Exit Sub below still ends with a message box, a re-enabled form
        ' and focus placed.
        Dim strErrMsg As String = ""
        Dim FocusedCtl As Control = Nothing

        Try
            ' 操作ログ
            Call FK01_WriteOpeLog("表示", "生産No: " + txtDenNo.Text + ",  完成品コード: " + lblKanseihinCd.Text)

            ' The form is disabled while data loads, and Finally always turns it back on, even
            ' after Exit Sub or an exception.
            Me.Enabled = False

            ' 画面項目をクリアする
            Call HensuuClear_On_DataInput()

            ' 入力エラーチェック
            If ErrCheck_1(FocusedCtl, strErrMsg) <> 0 Then
                ' ErrCheck_1 reads by m_nDataNo, which must already be set. On its own failures it
                ' sets FocusedCtl to txtDenNo, so Finally returns focus there.
                Exit Sub
            End If

            ' ErrCheck_1 set m_nRirekiPos to the last index. This is therefore the newest entry:
            ' either the current data, or the latest log if the current data was dropped as
            ' identical to it.
            Dim wTopRireki As HeaderRecord = m_Rireki(m_nRirekiPos)
            lblKanseihinCd.Text = wTopRireki.KANSEIHIN_CD
            lblKanseihinNm.Text = wTopRireki.KANSEIHIN_NM1 + " " + wTopRireki.KANSEIHIN_KIKAKU
            wTopRireki = Nothing

            ' 履歴件数セット
            lblRirekiCnt.Text = m_Rireki.Count
            ' The notice stays hidden in this mode. Only the quick display can turn it on.
            lblNotice.Visible = False

            ' 履歴表示
            If RefreshRireki(strErrMsg) <> 0 Then
                ' RefreshRireki shows the entry at m_nRirekiPos. A nonzero return leaves its
                ' message in strErrMsg for Finally to show.
                Exit Sub
            End If

            ' ボタン類を使用可にする
            Call SubChangeMode(MyMode.RirekiDsp)

            ' This target is used only if SubChangeMode left the button enabled. Otherwise Finally
            ' falls back to the first tab stop after pnlHd.
            FocusedCtl = btnMovePrevious

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the exception was caught.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            Me.Enabled = True
            Try
                If (FocusedCtl IsNot Nothing) AndAlso (FocusedCtl.Enabled) Then
                    FocusedCtl.Focus()
                Else
                    ' SelectNextControl moves forward from pnlHd through tab-stop controls only,
                    ' including nested children and wrapping around. If no control ends up active,
                    ' the Focus call throws and the empty Catch ignores it.
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                FocusedCtl = Nothing

            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Shows the slip with data number PI_DataNo directly, without key input. It fills the header
    ''' labels and the grid from m_Rireki(0), then switches to QuickDsp; any failure switches to
    ''' InitErr instead.
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        Dim strErrMsg As String = ""
        Dim FocusedCtl As Control = Nothing
        ' This flag is set only after every step has succeeded. Finally uses it to switch to
        ' InitErr after any early exit or exception.
        Dim wFlgQuickDsp As Boolean = False

        Try
            Me.Enabled = False

            ' 画面項目をクリアする
            Call HensuuClear_On_DataInput()

            ' m_nDataNo must be set before ErrCheck_QuickDsp runs, because that function reads by
            ' it.
            m_nDataNo = PI_DataNo

            ' 入力エラーチェック（クイック表示）
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' ErrCheck_QuickDsp leaves either the current header or the deletion log headers,
            ' oldest first. Index 0 is therefore the current data or the earliest deletion log.
            Dim wTopRireki As HeaderRecord = m_Rireki(0)

            txtDenNo.Text = wTopRireki.DEN_NO
            lblKanseihinCd.Text = wTopRireki.KANSEIHIN_CD
            lblKanseihinNm.Text = wTopRireki.KANSEIHIN_NM1 + " " + wTopRireki.KANSEIHIN_KIKAKU
            wTopRireki = Nothing

            ' ２行目：ロット情報欄 -------------------------------------------------------------------------------------------------
            With m_Rireki(0)

                ' ToYMDFormat with SLASH_YMD turns the stored date into display form. The start
                ' and end dates below are formatted the same way.
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblJyuNo_Hd.Text = .JYU_NO
                ' The header query turns a missing order line into 0 through ISNULL. So 0 here
                ' means no linked order line, and the label is left blank.
                If .JLINE_NO = 0 Then
                    lblJLineNo_Hd.Text = ""
                Else
                    lblJLineNo_Hd.Text = .JLINE_NO
                End If

                lblStartYmd.Text = Com06.ToYMDFormat(.START_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblEndYmd.Text = Com06.ToYMDFormat(.END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblSoukoRm.Text = .SOUKO_RM
                lblLotNo.Text = .LOT_NO
                lblLotRenban.Text = .LOT_RENBAN
                lblSellByYmd.Text = .SELL_BY_YMD

                lblGTankaFl.Text = .G_TANKA_FL
                lblTani.Text = .TANI
                lblJurTani.Text = .JURTANI
                lblKikaku.Text = .KIKAKU

                Call SetNumericLabelText(SurLabel, .SUR)
                Call SetNumericLabelText(JurLabel, .JUR)
                Call SetNumericLabelText(lblTanka, .TANKA)
                Call SetNumericLabelText(lblKin, .KIN)

                lblBikou.Text = .BIKOU
                lblMemo.Text = .MEMO
            End With


            ' 生産データボディを履歴から表示データに再セット
            If SetSpdFromList(m_Rireki(0).Bd, strErrMsg) <> 0 Then
                ' The grid is filled from the body rows loaded with this same header, so the lines
                ' match the header snapshot shown above.
                Exit Sub
            End If

            Dim wTopHd As HeaderRecord = m_Rireki(0)
            ' The deletion notice appears when the shown header's LOG_FL equals the delete log
            ' kind. This can only come from the deletion-log fallback, because the current-header
            ' query sets LOG_FL to 0.
            lblNotice.Visible = (wTopHd.LOG_FL = FKDef.genmLogKbn.Delete)
            wTopHd = Nothing

            Call SubChangeMode(MyMode.QuickDsp)

            ' Focus goes to btnF12 only if SubChangeMode left it enabled. Otherwise the pnlHd tab
            ' order is used.
            FocusedCtl = btnF12             ' 修正ボタンがあればそこへ
            wFlgQuickDsp = True

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name

        Finally
            ' Any path that did not reach the end of the Try block leaves the screen in InitErr
            ' mode before it is shown.
            If wFlgQuickDsp = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True

            ' 初期表示終了
            Me.Show()

            Try
                If (FocusedCtl IsNot Nothing) AndAlso (FocusedCtl.Enabled) Then
                    FocusedCtl.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                FocusedCtl = Nothing

            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Runs mode-specific startup. Only RirekiDsp is handled, where the screen drops back to key
    ''' entry; every other mode does nothing here.
    ''' </summary>
    Private Sub SubModeInit()
        Dim strErrMsg As String = ""

        Try
            ' モード別初期処理
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    ' 生産データキー入力
                    Call SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()

                    ' 開店時伝票選択起動のチェック
                    If m_bAutoDenpyoBox = True Then
                        ' When m_bAutoDenpyoBox is set, this calls the KeyDown handler with a
                        ' synthetic F4 event. That runs the same path as the user pressing F4 in
                        ' txtDenNo.
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(System.Windows.Forms.Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ' データ入力時クリア項目をクリアする
    Private Sub HensuuClear_On_DataInput()

        Dim strErrMsg As String = ""
        Try
            ' The grid rows, history list, position and log labels are reset together. This keeps
            ' stale data from an earlier slip off the screen when the next load fails.
            spd1_Main.RowCount = 0

            ' --------- Rirekiクリア -----------------------------------------------------------------------
            m_Rireki.Clear()

            m_nRirekiPos = 0
            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. wRtn starts at -255 and changes only at the end of
    ''' the Try block, so every Exit Try and every exception yields -255.
    ''' </summary>
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim wRtn As Integer = -255
        Dim wRet As Integer = 0

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' ① 伝票Noのチェック ####################################

            ' = 1 伝票No(未入力) -----------------------------------------------
            If txtDenNo.Text = "" Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Try
            End If

            ' 生産データ変更履歴の読み込み
            wRet = Read_DR61_PRD_HD_LOG(m_nDataNo, PO_ErrMsg, False)
            ' Only negative returns count as failure. A 15 (no log rows) is accepted, because the
            ' current header may still exist.
            If wRet < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If
            ' 生産データヘッダ（D61_）の読み込み＝最新データ
            wRet = Read_D61_PRD_HD(m_nDataNo, PO_ErrMsg)
            ' A 15 from the current-header read is also accepted, so a slip with only log rows
            ' still loads. The count check below catches the case where neither read found
            ' anything.
            If wRet < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            ' 全体に対するチェック ##################################

            ' 結局１件も見つからなかった場合はエラー
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Exit Try
            End If

            ' 読めた履歴が1件を超え、最新が現行データだった場合、直前の履歴と比較して同じなら最新レコードを捨てる。比較に失敗すればエラー
            If m_Rireki.Count > 1 Then
                ' LOG_FL 0 is the constant the current-header query puts on its row, so this tests
                ' whether the last entry is the current data.
                If m_Rireki(m_Rireki.Count - 1).LOG_FL = 0 Then
                    ' CompareDataList returns 0 for equal and 50 for different. Example: 3 log
                    ' rows plus the current data give 4 entries. If equal, index 3 is removed and
                    ' m_nRirekiPos becomes 2; if different, 4 entries remain and m_nRirekiPos
                    ' becomes 3.
                    wRet = CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                    Select Case wRet
                        Case 0
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                            ' 最新レコードの削除に成功
                        Case 50
                            ' 差異ありの場合は最新レコードを残す
                        Case Else
                            ' Any other return is a failure, and PO_ErrMsg keeps whatever
                            ' CompareDataList wrote into it.
                            PO_FocusCtl = txtDenNo
                            Exit Try

                    End Select
                End If
            End If

            ' 初期表示位置は最新
            m_nRirekiPos = m_Rireki.Count - 1

            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name

        Finally
        End Try

        Return wRtn

    End Function

    ''' <summary>
    ''' Tries the current header first. On 15 it reads deletion logs only, and if those also return
    ''' 15 it builds a not-found message with the data number. Sets m_nRirekiPos to 0 on success.
    ''' </summary>
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer

        Dim wRtn As Integer = -255
        Dim wRet As Integer = 0

        Try
            PO_ErrMsg = ""

            ' 生産データヘッダ（D61_）の読み込み＝対象NOに対する最新データ
            wRet = Read_D61_PRD_HD(m_nDataNo, PO_ErrMsg)

            If wRet <> 0 Then
                If wRet = 15 Then
                    ' データがなかった場合、データ変更履歴を読む

                    wRet = Read_DR61_PRD_HD_LOG(m_nDataNo, PO_ErrMsg, True)

                    ' 削除データのみ
                    If wRet = 0 Then
                        ' ok
                    Else
                        ' Negative returns keep the message the read function already wrote.
                        If wRet = 15 Then
                            ' データヘッダがなかった場合
                            PO_ErrMsg = "指定された生産伝票は存在しません。" + vbCrLf + "（生産データヘッダ　データNo[" + CStr(m_nDataNo) + "]）"
                        End If

                        Exit Try

                    End If
                Else
                    ' Any return from the current-header read other than 0 or 15 is a failure, and
                    ' the read's own message is kept.
                    Exit Try
                End If
            End If

            m_nRirekiPos = 0

            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name

        Finally
        End Try

        Return wRtn

    End Function

    '==============================================================================
    '　機能：生産データ変更履歴ヘッダ（DR61_）の読み込み　RS作成
    '　引数：I PI_DataNo  :データNo
    '　　　：I PI_DelOnly : 削除データのみ
    '　　　：O PO_ErrMsg : エラーメッセージ
    '　戻値：0:正常、負数:エラー、15:指定データなし
    '==============================================================================
    Private Function Read_DR61_PRD_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String,
                               Optional ByVal PI_DelOnly As Boolean = False) As Integer
        ' wRtn stays -255 unless the whole loop completes, so partial reads still report failure.
        Dim wRtn As Integer = -255
        Dim wRet As Com01Def.Com01Err
        Dim wSQL As New System.Text.StringBuilder
        Dim w_dr As DataRow
        Dim w_Ds As DataSet = Nothing
        Dim w_OneHd As New HeaderRecord

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            wSQL.AppendLine("SELECT ")
            wSQL.AppendLine(" PHL.*, ")
            ' The ISNULL defaults turn missing lookups into 0 or an empty string instead of NULL.
            ' This covers a missing order line as well as a missing item, staff, office or
            ' warehouse master row.
            wSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            wSQL.AppendLine(" ISNULL(HN.HIN_NM, '') AS KANSEIHIN_NM1, ")
            wSQL.AppendLine(" ISNULL(HN.HIN_NM2, '') AS KANSEIHIN_KIKAKU, ")
            wSQL.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            wSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            wSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            wSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            ' TN2 joins the staff master a second time, on INPMAN, so the person who entered the
            ' data gets a short name separate from the one for TAN_CD.
            wSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            wSQL.AppendLine("FROM ")
            wSQL.AppendLine(" DR61_PRD_HD_LOG AS PHL ")
            wSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            wSQL.AppendLine("   JB.JDATA_NO = PHL.JDATA_NO AND")
            wSQL.AppendLine("   JB.JMEI_SEQ = PHL.JMEI_SEQ AND ")
            ' Single quotes in the company code are doubled, which is the SQL escape for a quote
            ' inside a string literal. Every join and the WHERE clause filter by the same company.
            wSQL.AppendLine("   JB.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            wSQL.AppendLine("   HN.HIN_CD = PHL.KANSEIHIN_CD AND ")
            wSQL.AppendLine("   HN.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            wSQL.AppendLine("   TN.TAN_CD = PHL.TAN_CD AND ")
            wSQL.AppendLine("   TN.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            wSQL.AppendLine("   JG.JIGYOU_CD = PHL.JIGYOU_CD AND ")
            wSQL.AppendLine("   JG.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            wSQL.AppendLine("   SK.SOUKO_CD = PHL.SOUKO_CD AND ")
            wSQL.AppendLine("   SK.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            wSQL.AppendLine("   TN2.TAN_CD = PHL.INPMAN AND ")
            wSQL.AppendLine("   TN2.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" PHL.DATA_NO = " & CStr(PI_DataNo) + " AND ")       ' 2011.07.12
            ' With PI_DelOnly set, only log rows with LOG_FL 4 are returned. ErrCheck_QuickDsp
            ' uses this when the current header is gone.
            If PI_DelOnly = True Then
                wSQL.AppendLine(" PHL.LOG_FL = " & CStr(4) + " AND ")    ' 削除データのみ
            End If
            wSQL.AppendLine(" PHL.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine("ORDER BY ")
            ' Ascending MNT_YMD puts the oldest change first. ErrCheck_1 depends on this so that
            ' the newest log sits just before the appended current header.
            wSQL.AppendLine(" PHL.MNT_YMD ")

            w_Ds = New DataSet
            wRet = gcnnMain.ExecuteAdapter(wSQL.ToString, w_Ds, "")
            If wRet <> 0 Then
                ' Com01Err.Inv maps to 15 with no message, and each caller decides whether 'not
                ' found' is an error.
                If wRet = Com01Def.Com01Err.Inv Then
                    wRtn = 15
                    Exit Try
                End If

                PO_ErrMsg = "生産履歴データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            For rIdx = 0 To w_Ds.Tables(0).Rows.Count - 1
                w_dr = w_Ds.Tables(0).Rows(rIdx)
                ' SetToStructHd fills w_OneHd from the row. The body read then attaches lines to
                ' that header before it is added to m_Rireki.
                SetToStructHd(w_dr, w_OneHd)

                ' 生産履歴データボディの読込
                If Read_DR62_PRD_BD_LOG(w_OneHd, PO_ErrMsg) < 0 Then
                    ' A negative body read stops the loop, and headers already added stay in
                    ' m_Rireki. A 15 (no body rows) is not negative, so that header is still added
                    ' with an empty Bd.
                    Exit Try
                End If

                m_Rireki.Add(w_OneHd)
            Next

            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            Try
                If w_Ds IsNot Nothing Then
                    ' The DataSet is disposed on every path, including after exceptions, and
                    ' errors from disposal are ignored.
                    w_Ds.Dispose()
                    w_Ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        Return wRtn

    End Function

    '==============================================================================
    '　機能：生産履歴データボディの読み込み　RS作成
    '　引数：
    '　　　：I DR61_PRD_HD.DATA_NO
    '　　　：I DR61_PRD_HD.MNT_YMD
    '　　　：O PO_ErrMsg : エラーメッセージ
    '　戻値：0:正常、15:指定データなし、負数:エラー
    '==============================================================================
    '2009.01.06 新仕様対応 START
    Private Function Read_DR62_PRD_BD_LOG(ByRef P_OneHd As HeaderRecord, ByRef PO_ErrMsg As String) As Integer

        ' Body rows are matched to one log header by the DATA_NO, MNT_YMD and KAISYA_CD taken from
        ' that header. Each snapshot therefore gets the lines saved with it.
        Dim wRtn As Integer = -255
        Dim wRet As Com01Def.Com01Err
        Dim wSQL As New System.Text.StringBuilder
        Dim w_dr As DataRow
        Dim w_Ds As DataSet = Nothing
        Dim w_OneBd As New BodyRecord

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            wSQL.AppendLine("SELECT ")
            wSQL.AppendLine(" PBL.*, ")
            wSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            wSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ")
            wSQL.AppendLine("FROM ")
            wSQL.AppendLine(" DR62_PRD_BD_LOG AS PBL ")
            wSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            wSQL.AppendLine("   DK.DENKU_CD = PBL.DENKU_CD AND ")
            wSQL.AppendLine("   DK.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            wSQL.AppendLine("   SK.SOUKO_CD = PBL.SOUKO_CD AND ")
            wSQL.AppendLine("   SK.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            wSQL.AppendLine("   HS.HIN_SYU_CD = PBL.HIN_SYU_CD AND ")
            wSQL.AppendLine("   HS.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" PBL.DATA_NO = " + CStr(P_OneHd.DATA_NO) + " AND ")
            wSQL.AppendLine(" PBL.MNT_YMD = '" + Replace(P_OneHd.MNT_YMD, "'", "''") + "' AND ")
            ' The company code here comes from the header record rather than gstrKaiCd, though the
            ' header query already filtered on gstrKaiCd.
            wSQL.AppendLine(" PBL.KAISYA_CD = '" + Replace(P_OneHd.KAISYA_CD, "'", "''") + "' ")
            wSQL.AppendLine("ORDER BY ")
            ' Ordering by LINE_NO appends the lines to Bd in line order.
            wSQL.AppendLine(" PBL.LINE_NO ")

            w_Ds = New DataSet
            wRet = gcnnMain.ExecuteAdapter(wSQL.ToString, w_Ds, "")
            If wRet <> 0 Then
                If wRet = Com01Def.Com01Err.Inv Then
                    ' 15 means no body rows. Read_DR61_PRD_HD_LOG does not treat that as failure.
                    wRtn = 15
                    Exit Try
                End If

                PO_ErrMsg = "生産履歴データボディの読み込みに失敗しました。"
                Exit Try
            End If

            For rIdx = 0 To w_Ds.Tables(0).Rows.Count - 1
                w_dr = w_Ds.Tables(0).Rows(rIdx)
                SetToStructBd(w_dr, w_OneBd)
                ' Rows are appended to the Bd list of the header passed in, so the caller's record
                ' carries its lines.
                P_OneHd.Bd.Add(w_OneBd)
            Next

            ' 正常終了
            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            Try
                If w_Ds IsNot Nothing Then
                    w_Ds.Dispose()
                    w_Ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return wRtn

    End Function
    '2009.01.06 新仕様対応 END


    '==============================================================================
    '　機能：作成中生産データヘッダ（D61_）の読み込み
    '　引数：I P_DataNo  :データNo
    '　戻値：0:正常、負数:エラー、15:指定データなし
    '==============================================================================
    Private Function Read_D61_PRD_HD(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Reads the current header and appends it to m_Rireki in the same form as a log entry, so
        ' both check functions can treat it like one.
        Dim wRtn As Integer = -255
        Dim wRet As Com01Def.Com01Err
        Dim wSQL As New System.Text.StringBuilder
        Dim w_dr As DataRow
        Dim w_Ds As DataSet = Nothing
        Dim w_OneHd As New HeaderRecord

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            wSQL.AppendLine("SELECT ")
            wSQL.AppendLine(" PH.*, ")
            wSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            ' The constant 0 is what ErrCheck_1 tests to recognise the current entry at the end of
            ' m_Rireki.
            wSQL.AppendLine(" 0 AS LOG_FL, ")
            wSQL.AppendLine(" ISNULL(HN.HIN_NM, '') AS KANSEIHIN_NM1, ")
            wSQL.AppendLine(" ISNULL(HN.HIN_NM2, '') AS KANSEIHIN_KIKAKU, ")
            wSQL.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            wSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            wSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            wSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            wSQL.AppendLine("FROM ")
            wSQL.AppendLine(" D61_PRD_HD AS PH ")
            wSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            wSQL.AppendLine("   JB.JDATA_NO = PH.JDATA_NO AND ")
            wSQL.AppendLine("   JB.JMEI_SEQ = PH.JMEI_SEQ AND ")
            wSQL.AppendLine("   JB.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            wSQL.AppendLine("   HN.HIN_CD = PH.KANSEIHIN_CD AND ")
            wSQL.AppendLine("   HN.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            wSQL.AppendLine("   TN.TAN_CD = PH.TAN_CD AND ")
            wSQL.AppendLine("   TN.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            wSQL.AppendLine("   JG.JIGYOU_CD = PH.JIGYOU_CD AND ")
            wSQL.AppendLine("   JG.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            wSQL.AppendLine("   SK.SOUKO_CD = PH.SOUKO_CD AND ")
            wSQL.AppendLine("   SK.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            wSQL.AppendLine("   TN2.TAN_CD = PH.INPMAN AND ")
            wSQL.AppendLine("   TN2.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" PH.DATA_NO = " & CStr(PI_DataNo) + " AND ")
            wSQL.AppendLine(" PH.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")

            w_Ds = New DataSet
            wRet = gcnnMain.ExecuteAdapter(wSQL.ToString, w_Ds, "")
            If wRet <> 0 Then
                If wRet = Com01Def.Com01Err.Inv Then
                    ' 15 is accepted by both check functions as 'no current data'.
                    ' ErrCheck_QuickDsp then falls back to the deletion logs.
                    wRtn = 15
                    Exit Try
                End If

                PO_ErrMsg = "生産データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first returned row is used. The query selects by data number and company.
            w_dr = w_Ds.Tables(0).Rows(0)
            SetToStructHd(w_dr, w_OneHd)

            ' 生産データボディの読込
            If Read_D62_PRD_BD(w_OneHd, PO_ErrMsg) < 0 Then
                ' Only a negative body-read result aborts, so a header with no body rows is still
                ' added.
                Exit Try
            End If

            m_Rireki.Add(w_OneHd)

            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            Try
                If w_Ds IsNot Nothing Then
                    w_Ds.Dispose()
                    w_Ds = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return wRtn

    End Function


End Class
