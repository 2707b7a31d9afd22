' Shows the payment update history for one payment voucher. Two display paths fill the screen: a
' history view driven by the voucher number box, and a quick view opened by data number. Both
' clear the shared state first, then fill m_Rireki and m_Sirsk. The current payment header and
' body are read from D81/D82, and logged versions from DR81/DR82. The quick view always shows
' entry 0, while the history view starts at the newest entry and moves by m_nRirekiPos. Each
' screen routine disables the form while it works and shows any error text in one message box at
' the end.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Globalization
Imports System.Text
Imports FarPoint.Win.Spread


Partial Public Class PaymentHistoryForm
    Inherits FRM_COM01_001

    Private Sub SubModeRirekiDsp()
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：『履歴表示』モード表示処理
        '///  戻値：なし
        '///  備考：Enterなどのキー操作で呼ばれるため、例外発生時はメッセージ表示のみ行う
        '///////////////////////////////////////////////////////////////////////////////////
        Dim strErrMsg As String = ""
        ' Set by a failed check or on success, and focused in Finally; when it stays Nothing,
        ' focus goes to the next tab stop inside pnlHd.
        Dim ctlFocus As Control = Nothing
        Try
            ' The log call runs before the screen is cleared, so it records the voucher number and
            ' the supplier code label as they stand at that moment.
            FK01.FK01_WriteOpeLog("表示", "支払No: " + txtDenNo.Text + ", " + "支払先コード: " + lblSirskCd.Text)

            '画面の全項目を使用不可（画面全体の制御が利かなくなるため、共通部品ロック不可）
            Me.Enabled = False

            '伝票データに関わる変数等を初期化
            HensuuClear_On_DataInput()

            'エラーチェック１（表示項目チェック）
            If ValidateEntry(ctlFocus, strErrMsg) Then Exit Sub

            '摘要、チェックボックス以外のヘッダデータを表示
            lblSirskCd.Text = m_Rireki(m_nRirekiPos).SIRSK_CD
            ' m_nRirekiPos was set by ValidateEntry to the last list index, so the header first
            ' shows the newest entry, the current data if it was kept.
            Dim lbl As Label
            lbl = lblSirskNm
            ' A blank supplier code in m_Sirsk shows a red notice in place of the name. The record
            ' itself is still displayed.
            If Trim(m_Sirsk.CD) = "" Then
                lbl.ForeColor = Color.Red : lbl.Text = "（仕入先マスタが削除されています）"
            Else : lbl.ForeColor = Color.Black : lbl.Text = Trim(m_Sirsk.NM1) + " " + Trim(m_Sirsk.NM2)
            End If

            ' The bill site and fee-bearer labels come from the supplier master (m_Sirsk), not
            ' from the history row, so they are the same for every history position.
            lblTegataSite.Text = m_Sirsk.TEGATA_SITE & "日"     '手形サイト
            lbl = lblTesuuryoFl
            If m_Sirsk.TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou Then
                lbl.Text = "先方負担"
            Else : lbl.Text = "当方負担"
            End If
            ' The count is taken after ValidateEntry may have dropped the duplicate current entry.
            ' For example, 2 log rows plus identical current data show 2, not 3.
            lblRirekiCnt.Text = m_Rireki.Count

            ' The deleted-voucher notice belongs to the quick view, so it is hidden here whatever
            ' the entries' LOG_FL values are.
            lblNotice.Visible = False

            '履歴番号Noに伴う表示処理 + 明細表示
            If RefreshRireki(strErrMsg) Then Exit Sub

            ' The mode changes only after the history refresh succeeds. On any earlier Exit Sub
            ' the form stays in its previous mode, but Finally still re-enables it.
            SubChangeMode(MyMode.RirekiDsp)
            ctlFocus = btnMovePrevious

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            ' The message adds the class and method name of the current frame, so the box shows
            ' where the exception was caught.
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name

        Finally
            ' Re-enabling runs in Finally because every Exit Sub above leaves through here;
            ' without it the form would stay locked after a validation error.
            Me.Enabled = True
            Try
                'コントロールが使用不可の時には、例外発生するため
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled = True Then ctlFocus.Focus() Else SelectNextControl(pnlHd, True, True, True, True) : ActiveControl.Focus()
                ctlFocus = Nothing
            Catch exFocus As Exception
                '何もしない
            End Try

            ' All errors, from validation or from an exception, are shown once here after focus is
            ' restored.
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' PI_DataNo is stored in m_nDataNo before checking, so the read functions and the not-found
    ''' message use it.
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：クイック表示モード処理関数
        '///  戻値：なし
        '///  備考：Enterなどのキー操作で呼ばれる可能性があるため
        '///////////////////////////////////////////////////////////////////////////////////
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        ' Becomes True only as the last step of a successful run; Finally uses it to decide
        ' whether to switch to the init-error mode.
        Dim bMode As Boolean = False

        ' The list is cleared right before loading, so after ErrCheck_QuickDsp succeeds
        ' m_Rireki(0) is either the current header or the earliest deleted log row.
        Try
            '画面の全項目を使用不可（画面全体の制御が利かなくなるため、共通部品ロック不可）
            Me.Enabled = False

            '伝票データに関わる変数等を初期化
            HensuuClear_On_DataInput()

            '伝票データ番号をメンバにセット
            m_nDataNo = PI_DataNo

            'エラーチェック（クイック表示）
            If ErrCheck_QuickDsp(strErrMsg) Then Exit Sub   '編集中に発生するとエラー終了

            'ヘッダデータを表示
            With m_Rireki(0)
                '伝票No
                txtDenNo.Text = .DEN_NO
                'チェックマークつき警告表示
                lblNotice.Visible = (.LOG_FL = FKDef.genmLogKbn.Delete)

                '支払先コード＆名称
                lblSirskCd.Text = .SIRSK_CD
                Dim lbl As Label
                lbl = lblSirskNm
                If Trim(m_Sirsk.CD) = "" Then
                    lbl.ForeColor = Color.Red : lbl.Text = "（仕入先マスタが削除されています）"
                Else : lbl.ForeColor = Color.Black : lbl.Text = Trim(m_Sirsk.NM1) + " " + Trim(m_Sirsk.NM2)
                End If

                '伝票種別
                Set_radShaDenSyuFl(.SHADEN_SYU_FL)
            End With
            ' For a supplier whose closing type is Syu, the voucher and closing dates add a day of
            ' week. The date part uses invariant digits and slashes; the "(ddd)" part uses the
            ' current culture's day name.
            With m_Rireki(0)
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    '締日が集中のとき、伝票日付と締日付を「yyyy/MM/dd(ddd)形式」で表示する - 2018.10.04
                    Dim ymd As Date = Com06.Com06_ToDate(.DEN_YMD, Com06.DATESTR_TYPE.YMD)
                    VoucherDateLabel.Text = ymd.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) + ymd.ToString("(ddd)")
                Else
                    '＜通常処理＞
                    '伝票日付
                    VoucherDateLabel.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                ' SIME_YMD goes through Com06_99toDD before either format is applied, in both
                ' branches.
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    '締日が集中のとき、伝票日付と締日付を「yyyy/MM/dd(ddd)形式」で表示する - 2018.10.04
                    Dim ymd As Date = Com06.Com06_ToDate(Com06.Com06_99toDD(.SIME_YMD), Com06.DATESTR_TYPE.YMD)
                    lblSimeYmd.Text = ymd.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) + ymd.ToString("(ddd)")
                Else
                    lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If


                lblTanCd.Text = .TAN_CD   '担当
                lblTanRm.Text = .TAN_RM
                BusinessRemarkLabel.Text = .JIGYOU_RM '事業所

                '支払先情報により帳票に内容セット 2015.09.01
                '手形サイト
                lblTegataSite.Text = m_Sirsk.TEGATA_SITE & "日"
                '手数料負担
                Dim lbl As Label = lblTesuuryoFl
                ' Same fee-bearer rule as the history view: only the Senpou value shows "先方負担",
                ' and any other value shows "当方負担".
                If m_Sirsk.TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou Then
                    lbl.Text = "先方負担"
                Else : lbl.Text = "当方負担"
                End If

                lblTekiCd.Text = .TEKI_CD           '摘要コード
                lblTekiNm1.Text = .TEKI_NM1         '摘要名称1
                lblTekiNm2.Text = .TEKI_NM2         '摘要名称2

                '請求書発行
                FbFlagCheck.Checked = (.FB_FL <> 0)

                '通貨コード
                CurrencyLabel.Text = .TUKA_CD

                'レート
                SetNumericLabelText(lblRate, .RATE)

                'ファイルパス
                lblFilePath.Text = .FILE_PATH
                ' Only a value containing a backslash becomes a clickable link over its full
                ' length. Other values get a zero-length link area with no underline, so they show
                ' as plain text.
                If .FILE_PATH.Contains("\") = True Then
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = Control.DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

            End With

            ' SetSpdFromList fills the grid from the body rows. A nonzero result means failure and
            ' leaves the total label unset.
            If SetSpdFromList(m_Rireki(0).Bd, strErrMsg) Then Exit Sub
            With m_Rireki(0)
                '合計金額
                SetNumericLabelText(TotalAmountLabel, .GokeiKin)
            End With

            SubChangeMode(MyMode.QuickDsp)
            ctlFocus = btnF12
            bMode = True

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name

        Finally
            'bModeエラー情報
            If Not bMode Then SubChangeMode(MyMode.InitErr)

            ' The form is shown and enabled even after a failure, so the error box and the InitErr
            ' mode are visible to the user.
            Me.Enabled = True
            MyBase.Show()
            Try
                'コントロールが使用不可の時には、例外発生するため
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled = True Then ctlFocus.Focus() Else SelectNextControl(pnlHd, True, True, True, True) : ActiveControl.Focus()
                ctlFocus = Nothing
            Catch exFocus As Exception
                '何もしない
            End Try

            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub SubModeInit()
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：『初期』モード表示処理
        '///  戻値：なし
        '///  備考：Enterなどのキー操作で呼ばれるため、例外発生時はメッセージ表示のみ行う
        '///////////////////////////////////////////////////////////////////////////////////
        Dim strErrMsg As String = ""

        ' Only the history-view mode is handled; in any other mode this routine does nothing.
        Try
            '現在のモードにより区分け
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    '表示内容の初期化
                    SubChangeMode(MyMode.KeyInp)
                    ' Focus is set before the simulated key press, so the F4 handler runs with the
                    ' voucher box already active.
                    txtDenNo.Focus()
                    '自動的に伝票箱を開く場合
                    If m_bAutoDenpyoBox Then
                        ' Calls the voucher box's KeyDown handler directly with an F4 event,
                        ' reopening the voucher list without a real key press.
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name


        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Callers run this before any read. The read functions only Add to m_Rireki, so without the
    ''' Clear a second display would append to the old history.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：データ入力に関連する変数等クリア処理
        '///  戻値：なし
        '///  備考：何度も繰り返しコールされることを前提としている
        '///////////////////////////////////////////////////////////////////////////////////
        Dim strErrMsg As String = ""

        ' Errors are shown here and not passed back, so the caller goes on even if clearing
        ' failed.
        Try

            With Me
                '明細・手数料行数クリア
                .spd1_Main.RowCount = 0
                '履歴配列をクリア
                .m_Rireki.Clear()
                '履歴位置（カウント）クリア
                .m_nRirekiPos = 0
                ' Both history labels are blanked here; RefreshRireki and SubModeRirekiDsp set
                ' them again after a successful read.
                lblRirekiPos.Text = ""
                lblRirekiCnt.Text = ""
                '入力担当
                InputPersonRemarkLabel.Text = ""
                '更新日付
                MaintenanceDateLabel.Text = ""
                '操作履歴
                lblLogFl.Text = ""
                MaintenanceProgramIdLabel.Text = ""
                MaintenancePcNameLabel.Text = ""
            End With

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name


        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. Callers test it with If, where any nonzero value
    ''' counts as True, meaning error.
    ''' </summary>
    Private Function ValidateEntry(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：エラーチェック１（伝票Noの入力値のみ）
        '///  戻値：0 = 処理正常終了
        '///         -255 = エラーあり
        '///  備考：
        '///////////////////////////////////////////////////////////////////////////////////

        ValidateEntry = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '１．伝票No
            If txtDenNo.Text = "" Then PO_FocusCtl = txtDenNo : PO_ErrMsg = "伝票Noを入力して下さい。" : Exit Try

            '支払更新履歴データ(ヘッダ分)の読込み
            Dim nRtn As Integer
            ' Log headers are read first (oldest MNT_YMD first), then the current header is
            ' appended, so the current data, if present, is always the last list entry.
            nRtn = Read_DR81_SHA_HD_LOG(m_nDataNo, PO_ErrMsg)
            If nRtn < 0 Then PO_FocusCtl = txtDenNo : Exit Try

            '支払データ(ヘッダ分)の読込み（履歴0件でないことのチェックも行う）
            nRtn = Read_D81_SHA_HD(m_nDataNo, PO_ErrMsg)
            ' A read that finds no record returns 15, which is not negative. A missing current
            ' header or missing history therefore passes here and is caught only by the empty-list
            ' check below.
            If nRtn < 0 Then PO_FocusCtl = txtDenNo : Exit Try
            If m_Rireki.Count = 0 Then PO_FocusCtl = txtDenNo : PO_ErrMsg = "入力された伝票Noは存在しません。" : Exit Try

            '同じデータであれば履歴から削除
            If m_Rireki.Count > 1 Then
                ' Entries from D81 carry LOG_FL 0 from the query, so this checks that the last
                ' entry is the current data before comparing it with the newest log entry.
                If CInt(m_Rireki(m_Rireki.Count - 1).LOG_FL) = 0 Then
                    ' A result of 0 removes the current entry from the list, and 50 keeps it. Any
                    ' other result stops with the message CompareDataList set; for example, 3
                    ' entries with result 0 become 2, and m_nRirekiPos ends at 1.
                    Select Case CompareDataList(m_Rireki(m_Rireki.Count - 1),
                                                m_Rireki(m_Rireki.Count - 2),
                                                PO_ErrMsg)
                        Case 50 : '変更なし
                        Case 0 : m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else : PO_FocusCtl = txtDenNo : Exit Try
                    End Select
                End If
            End If

            '一番新しい履歴の位置を記録する
            m_nRirekiPos = m_Rireki.Count - 1

            ' The supplier is looked up for the entry being shown. A result of 15 keeps going with
            ' a reinitialised m_Sirsk, which the screen then shows as a deleted master.
            Select Case m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                Case 0 : m_Sirsk = m_clsSirsk.myData
                Case 15 : m_Sirsk.Initialize(False)
                Case Else : PO_FocusCtl = txtDenNo : Exit Try
            End Select

            ' Reached only when every step passed; any Exit Try leaves the -255 set at the start.
            ValidateEntry = 0

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Unlike ValidateEntry, this never checks the voucher box; it works only from m_nDataNo, which
    ''' the caller has already set.
    ''' </summary>
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：エラーチェック（伝票Noのみ）
        '///  戻値：0 = 処理正常終了
        '///        -255 = エラーあり
        '///  備考：
        '///////////////////////////////////////////////////////////////////////////////////

        ErrCheck_QuickDsp = -255

        Try
            PO_ErrMsg = ""

            '支払データ(ヘッダ)存在チェック...
            Dim nRtn As Integer
            ' Current data is preferred. Only when no D81 header exists (15) is the log searched,
            ' and then only for deletion rows.
            nRtn = Read_D81_SHA_HD(m_nDataNo, PO_ErrMsg)
            Select Case nRtn
                Case 0 : '（支払履歴データ; m_Rireki に読むため何もしない）
                Case 15
                    '支払データが存在しない場合、支払更新履歴を検索する
                    nRtn = Read_DR81_SHA_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                    Select Case nRtn
                        Case 0 : '（支払更新履歴データ; m_Rireki に読むため何もしない）
                        ' Both sources empty gives a message that includes the data number. Other
                        ' failures keep the message the read function set.
                        Case 15 : PO_ErrMsg = "指定された支払伝票は存在しません。" + vbNewLine + _
                                                   "（支払データヘッダ　データNo[" & m_nDataNo & "]）" : Exit Try
                        Case Else : Exit Try
                    End Select
                Case Else : Exit Try
            End Select

            '一番新しい履歴の位置を記録する
            m_nRirekiPos = 0

            Select Case m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                Case 0 : m_Sirsk = m_clsSirsk.myData
                Case 15 : m_Sirsk.Initialize(False)
                Case Else : Exit Try
            End Select

            ErrCheck_QuickDsp = 0

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Appends one PaymentHeader per log row to m_Rireki, each with its body rows and summed total.
    ''' Returns 15 as soon as the query reports Inv, before anything is added.
    ''' </summary>
    Private Function Read_DR81_SHA_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_DelOnly As Boolean = False) As Integer
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：支払更新履歴データ(ヘッダ分データセットより)の読込み
        '///  戻値：0 = 処理正常終了
        '///         15 = レコードなし
        '///         -255 = エラーあり
        '///  備考：支払更新履歴を取得してm_Rirekiにセットする
        '///////////////////////////////////////////////////////////////////////////////////

        Read_DR81_SHA_HD_LOG = -255

        Dim cmCom1 As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim dsDataSet As DataSet = Nothing

        ' One header variable is filled by SetToStructHd on every loop pass and added to the list
        ' after its body rows are read.
        Dim OneHd As New PaymentHeader

        Try
            PO_ErrMsg = ""

            '伝票の履歴データを取得する
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" SHL.*, ")
            sbSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            sbSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            sbSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" DR81_SHA_HD_LOG AS SHL ")
            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sbSQL.AppendLine("   TN.TAN_CD = SHL.TAN_CD AND ")
            ' Each company code is inserted as a literal with single quotes doubled, so the value
            ' stays inside its quoted SQL string.
            sbSQL.AppendLine("   TN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            sbSQL.AppendLine("   JG.JIGYOU_CD = SHL.JIGYOU_CD AND ")
            sbSQL.AppendLine("   JG.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            sbSQL.AppendLine("   TN2.TAN_CD = SHL.INPMAN AND ")
            sbSQL.AppendLine("   TN2.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SHL.DATA_NO = " & PI_DataNo & " AND ")
            ' The quick view passes True so that only rows with LOG_FL 4 are returned; the history
            ' view reads every log row.
            If PI_DelOnly = True Then
                'クイック表示で使用する、レコード検索条件として、削除のみ検索を追加する
                sbSQL.AppendLine(" SHL.LOG_FL = " + CStr(4) + " AND ")
            End If
            sbSQL.AppendLine(" SHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine("ORDER BY ")
            ' Sorting by maintenance timestamp puts the oldest version first. Both the history
            ' position logic and the quick view's use of index 0 depend on this order.
            sbSQL.AppendLine(" SHL.MNT_YMD ")


            dsDataSet = New DataSet
            cmCom1 = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, dsDataSet, "")
            Select Case cmCom1
                Case 0
                Case Com01Def.Com01Err.Inv : Return (15)
                ' Any result other than 0 or Inv leaves -255 with a fixed message; Inv is the only
                ' not-found case mapped to 15.
                Case Else : PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。" : Exit Try
            End Select

            '伝票データを１レコードずつ読む
            For ii = 0 To dsDataSet.Tables(0).Rows.Count - 1
                '構造体へ
                SetToStructHd(dsDataSet.Tables(0).Rows(ii), OneHd)

                '支払データボディ(明細)データセットを条件により読込み
                If Read_DR82_SHA_BD_LOG(OneHd, PO_ErrMsg) < 0 Then Exit Try

                '構造体を部分配列へ追加
                m_Rireki.Add(OneHd)
            Next ii

            ' If a body read fails partway, headers added earlier stay in m_Rireki while this
            ' function returns -255.
            Read_DR81_SHA_HD_LOG = 0

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name


        Finally
            Try
                ' The data set is disposed on every path, including the early Return for Inv, and
                ' a failure while disposing is ignored.
                If Not dsDataSet Is Nothing Then dsDataSet.Dispose() : dsDataSet = Nothing
            Catch ex As Exception
                '処理なし
            End Try

        End Try
    End Function

    ''' <summary>
    ''' Body rows for a log header are matched on DATA_NO, MNT_YMD and KAISYA_CD, so each version
    ''' gets the lines saved at that same maintenance time.
    ''' </summary>
    Private Function Read_DR82_SHA_BD_LOG(ByRef P_OneHd As PaymentHeader, ByRef PO_ErrMsg As String) As Integer
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：支払更新履歴明細データより、
        '///  　　　①１レコードのデータの読込み
        '///  戻値：0 = 処理正常終了
        '///         15 = レコードなし
        '///         -255 = エラーあり
        '///  備考：
        '///////////////////////////////////////////////////////////////////////////////////
        Read_DR82_SHA_BD_LOG = -255

        Dim oCom As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim dsDataSet As DataSet = Nothing
        Dim bdRec As PaymentBody = Nothing

        Try
            PO_ErrMsg = ""

            '①「支払更新履歴データボディ」を読込む
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" SBL.*, ")
            sbSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            sbSQL.AppendLine(" ISNULL(ZK.KAZEI_RM, '') AS KAZEI_RM, ")
            sbSQL.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            ' A missing account joins as type 0 and blank names, so the struct copy gets values
            ' instead of NULL.
            sbSQL.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
            sbSQL.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" DR82_SHA_BD_LOG AS SBL ")
            sbSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            sbSQL.AppendLine("   DK.DENKU_CD = SBL.DENKU_CD AND ")
            sbSQL.AppendLine("   DK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZK ON ")
            sbSQL.AppendLine("  (SBL.KAZEI_CD = ZK.KAZEI) ")
            sbSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            sbSQL.AppendLine("   KZ.KOZA_CD = SBL.KOZA_CD AND ")
            sbSQL.AppendLine("   KZ.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sbSQL.AppendLine("   TK.TOKSK_CD = SBL.TOKSK_CD AND ")
            sbSQL.AppendLine("   TK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SBL.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            sbSQL.AppendLine(" SBL.MNT_YMD = '" & Replace(P_OneHd.MNT_YMD, "'", "''") & "' AND ")
            sbSQL.AppendLine(" SBL.KAISYA_CD = '" + Replace(P_OneHd.KAISYA_CD, "'", "''") + "' ")
            sbSQL.AppendLine("ORDER BY ")
            ' Ordered by line number, so the grid shows lines in their entry order.
            sbSQL.AppendLine(" SBL.LINE_NO ")

            dsDataSet = New DataSet
            oCom = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, dsDataSet, "")
            Select Case oCom
                Case 0
                ' Inv returns 15 before any row is added; the caller only checks for negative
                ' results, so a header with no body rows is still kept.
                Case Com01Def.Com01Err.Inv : Return (15)
                Case Else : PO_ErrMsg = "支払履歴データボディの読み込みに失敗しました。" : Exit Try
            End Select

            'データセットのレコードの数だけ繰り返す
            For ii = 0 To dsDataSet.Tables(0).Rows.Count - 1
                '読み込んだレコードを構造体へ移し変える
                SetToStructBd(dsDataSet.Tables(0).Rows(ii), bdRec)

                '金額を計算する
                P_OneHd.GokeiKin += bdRec.KIN

                ' GokeiKin is increased by each line's KIN before the line is added, so it ends as
                ' the sum of all lines; for example, 1000 and 2500 give 3500 on top of its
                ' starting value.
                P_OneHd.Bd.Add(bdRec)
            Next ii

            Read_DR82_SHA_BD_LOG = 0

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name


        Finally
            Try
                If Not dsDataSet Is Nothing Then dsDataSet.Dispose() : dsDataSet = Nothing
            Catch ex As Exception
                '処理なし
            End Try

        End Try
    End Function

    ''' <summary>
    ''' Reads the current payment header for one data number and appends it, with its body rows, to
    ''' m_Rireki. Returns 15 when the query reports Inv.
    ''' </summary>
    Private Function Read_D81_SHA_HD(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        '///////////////////////////////////////////////////////////////////////////////////
        '///  機能：支払データヘッダの読込み
        '///  戻値：0 = 処理正常終了
        '///         15 = レコードなし
        '///         -255 = エラーあり
        '///  備考：
        '///////////////////////////////////////////////////////////////////////////////////
        Read_D81_SHA_HD = -255

        Dim cmCom1 As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim dsDataSet As DataSet = Nothing

        Dim Oneh As New PaymentHeader

        Try
            PO_ErrMsg = ""

            '支払データを取得する
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" SH.*, ")
            ' A constant LOG_FL of 0 marks this row as current data, which ValidateEntry checks
            ' before comparing it with the newest log row.
            sbSQL.AppendLine(" 0 AS LOG_FL, ")
            sbSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            sbSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            sbSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D81_SHA_HD AS SH ")
            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sbSQL.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
            sbSQL.AppendLine("   TN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            sbSQL.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
            sbSQL.AppendLine("   JG.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            sbSQL.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ")
            sbSQL.AppendLine("   TN2.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sbSQL.AppendLine(" SH.KAISYA_CD = '" + Replace(FK01.gstrKaiCd, "'", "''") + "' ")

            dsDataSet = New DataSet
            cmCom1 = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, dsDataSet, "")
            Select Case cmCom1
                Case 0
                Case Com01Def.Com01Err.Inv : Return (15)
                Case Else : PO_ErrMsg = "支払データヘッダの読み込みに失敗しました。" : Exit Try
            End Select

            '構造体へ
            SetToStructHd(dsDataSet.Tables(0).Rows(0), Oneh)

            '支払データボディ(明細)データセットを条件により読込み
            If Read_D82_SHA_BD(Oneh, PO_ErrMsg) < 0 Then Exit Try

            '構造体を部分配列へ追加
            m_Rireki.Add(Oneh)

            ' Success is set only after the header has been added, so the list and the 0 result
            ' agree.
            Read_D81_SHA_HD = 0

        Catch ex As Exception
            'エラーメッセージ
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name


        Finally
            Try
                ' The data set is released on every exit path, and any error while releasing it is
                ' ignored.
                If Not dsDataSet Is Nothing Then dsDataSet.Dispose() : dsDataSet = Nothing
            Catch ex As Exception
                '処理なし
            End Try

        End Try
    End Function

End Class
