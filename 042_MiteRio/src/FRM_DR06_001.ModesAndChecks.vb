' Switches the order reference form between key entry, history display and quick display, loading
' order headers into the shared m_Rireki list and filling the screen from it. A history lookup
' runs HensuuClear_On_DataInput, then ErrCheck_1, before labels are set and SubChangeMode is
' called. ErrCheck_1 reads the order's log rows through Read_DR06_JYU_HD_LOG and the current
' header, drops a trailing unchanged log entry and fetches the customer. The quick display follows
' the same clear, check and fill order through ErrCheck_QuickDsp, which falls back to deleted log
' rows when the current header is missing. m_Rireki, m_nRirekiPos, m_nDataNo and m_Toksk are form
' state shared by these steps, so the clear must come before every read, and each mode method
' shows any error message in Finally after focus is restored.
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Fills lblSetumei with help text for the control named PI_CtrlName. The label is cleared
    ''' first, so any name not matched, including the function-key buttons marked as having no
    ''' processing, leaves it empty. PI_Row and PI_Col are accepted but not read here.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case txtJyuNo.Name
                lblSetumei.Text = "【受注No】対象の受注Noを入力します"

            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"

            Case spd1.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"

            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"

            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"

            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name
                '処理なし
            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"
            Case btnF7.Name
                '処理なし
            Case btnF8.Name
                '処理なし
            Case btnF9.Name
                '処理なし
            Case btnF10.Name
                '処理なし
            Case btnF11.Name
                '処理なし
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select
    End Sub


#Region "                       編集モード遷移メソッド"

    '************************************************************************************************
    '　機能：モード遷移sub（キー入力モードへ遷移）
    '　引数：なし
    '  戻値：なし
    '************************************************************************************************
    Private Sub SubModeKeyInp()
        ' strErrMsg collects any failure so that Finally can show it after focus is set; an empty
        ' string means no error occurred.
        Dim strErrMsg As String = ""
        Dim setFocusCtl As Control = Nothing
        Try
            With Me.txtJyuNo
                .Text = ""
                ' Modified is reset after the text is cleared by code, so the field starts out as
                ' unedited.
                Me.txtJyuNo.Modified = False
            End With
            ' m_nDataNo is zeroed along with the display so that no earlier order's data number is
            ' left for the next lookup, which reads by m_nDataNo.
            m_nDataNo = 0
            Me.lblMitNo.Text = ""
            Me.lblTokskCd.Text = ""
            ' Clears the cached customer record to match the blanked customer labels.
            m_Toksk.Initialize()
            Me.lblTokskNm1.Text = ""
            Me.lblTokskNm2.Text = ""
            Me.lblZeiKbn.Text = ""

            '標準フォーカスの設定
            setFocusCtl = txtJyuNo

            '制御モード設定
            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this form's
            ' type and the method where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            ' Focus failures are swallowed by this inner Try so that the error message below is
            ' still shown.
            Try
                ' The form is shown before focusing because Focus has no effect on a control that
                ' is not visible.
                Me.Show()
                ' The chosen control gets focus only when it is enabled. Otherwise
                ' SelectNextControl picks the next tab stop after pnlKey, searching nested
                ' controls and wrapping, and that control becomes the active one.
                If Not setFocusCtl Is Nothing AndAlso setFocusCtl.Enabled = True Then
                    setFocusCtl.Focus()
                Else
                    Me.SelectNextControl(Me.pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                setFocusCtl = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '************************************************************************************************
    '　機能：モード遷移sub（履歴表示モードへ遷移）指定受注Noの履歴を表示する
    '　引数：なし
    '  戻値：なし
    '************************************************************************************************
    Private Sub SubModeRirekiDsp()
        Dim strErrMsg As String = ""
        Dim setFocusCtl As Control = Nothing
        Try
            ' The operation log records the order number and customer code as they are displayed
            ' before the lookup runs.
            FK01_WriteOpeLog("表示", "受注No: " & Me.txtJyuNo.Text & ",  得意先コード: " & Me.lblTokskCd.Text)
            ' The form is disabled while loading and re-enabled in Finally, which also runs after
            ' each Exit Sub below.
            Me.Enabled = False

            ' The shared history list and position are cleared first because the readers inside
            ' ErrCheck_1 append to m_Rireki; without this, entries from the previous order would
            ' remain.
            HensuuClear_On_DataInput()

            '指定受注Noの履歴情報を取得する
            If ErrCheck_1(setFocusCtl, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' ErrCheck_1 set m_nRirekiPos to the newest entry, so the labels start on the latest
            ' history entry. For example, three entries give position 2 and a count label of 3.
            Me.lblMitNo.Text = m_Rireki(m_nRirekiPos).MIT_NO
            Me.lblTokskCd.Text = m_Rireki(m_nRirekiPos).TOKSK_CD
            Me.lblRirekiCnt.Text = CStr(m_Rireki.Count)

            Me.lblNotice.Visible = False 'お知らせはクリア

            '伝票情報の表示
            If RefreshRireki(strErrMsg) <> 0 Then
                Exit Sub
            End If

            SubChangeMode(MyMode.RirekiDsp)

            ' Focus goes to the previous-entry button because the display starts at the newest
            ' entry.
            setFocusCtl = btnMovePrevious

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Me.Enabled = True
            Try
                If Not setFocusCtl Is Nothing AndAlso setFocusCtl.Enabled = True Then
                    setFocusCtl.Focus()
                Else
                    Me.SelectNextControl(Me.pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                setFocusCtl = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '************************************************************************************************
    '　機能：モード遷移sub（クリック表示モードへ遷移）
    '　引数：なし
    '  戻値：なし
    '************************************************************************************************
    Private Sub SubModeQuickDsp(ByVal PI_JDataNo As Integer)
        ' Displays one order by its data number without key entry. flgSeikou stays False unless
        ' every step completes, and Finally then switches to InitErr mode.
        Dim strErrMsg As String = ""
        Dim setFocusCtl As Control = Nothing
        Dim flgSeikou As Boolean = False

        Try
            Me.Enabled = False

            HensuuClear_On_DataInput()

            '指定伝票Noの受注情報（データヘッダ・明細）を取得する
            m_nDataNo = PI_JDataNo
            ' m_nDataNo must be set first because ErrCheck_QuickDsp reads by it. On success,
            ' m_Rireki(0) holds the first header loaded by whichever read succeeded.
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                Exit Sub
            End If

            'データヘッダ項目
            With m_Rireki(0)
                Me.txtJyuNo.Text = .JYU_NO
                Me.lblMitNo.Text = .MIT_NO
                Me.lblTokskCd.Text = .TOKSK_CD
                Me.lblTokskNm1.Text = .TOKSK_NM1
                Me.lblTokskNm2.Text = .TOKSK_NM2
                ' The tax-category label is derived from the cash or credit flag together with the
                ' tax processing flag.
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
            End With

            'データヘッダ項目
            With m_Rireki(0)
                Me.lblDenYmd.Text = ToYMDFormat(.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                Me.lblNoukiYmd.Text = ToYMDFormat(.NOUKI_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                Me.lblTanCd.Text = .TAN_CD
                Me.lblTanRm.Text = .TAN_RM
                Me.lblJigyouRm.Text = .JIGYOU_RM
                Me.lblGotantou.Text = .GOTANTOU
                Me.lblNounyuCd.Text = .NOUNYU_CD
                Me.lblNounyuNm1.Text = .NOUNYU_NM1
                Me.lblNounyuNm2.Text = .NOUNYU_NM2
                Me.lblPostNo.Text = .POST_NO
                Me.lblAdr1.Text = .ADR1
                Me.lblAdr2.Text = .ADR2
                Me.lblAdr3.Text = .ADR3
                Me.lblAdr4.Text = .ADR4
                Me.lblTelNo.Text = .TELNO
                Me.lblFaxNo.Text = .FAXNO
                Me.lblNounyuGotantou.Text = .NOUNYU_GOTANTOU
                Me.lblTikuCd.Text = .TIKU_CD
                Me.lblTikuNm.Text = .TIKU_NM
                Me.lblTokskTno.Text = .TOKSK_TNO
                Me.lblKenmei.Text = .KENMEI
                Me.lblTekiCd.Text = .TEKI_CD
                Me.lblTekiNm1.Text = .TEKI_NM1
                Me.lblTekiNm2.Text = .TEKI_NM2
                Me.lblTukaCd.Text = .TUKA_CD
                SetNumericLabelText(Me.lblRate, .RATE)
                ' Ship-via and vessel name are kept in the globals g_sShipVia and g_sVessel as
                ' well as on the labels.
                g_sShipVia = .SHIP_VIA
                Me.lblShipVia.Text = .SHIP_VIA
                g_sVessel = .VESSEL_NAME
                Me.lblVesselNameTitle.Text = .VESSEL_NAME_TITLE
                Me.lblVesselName.Text = .VESSEL_NAME
                ' Any GENKAKE_FL other than Cash or Mae checks the Kake radio button, so
                ' unexpected values are shown as that option.
                Select Case .GENKAKE_FL
                    Case genmGenKakeFl.Cash
                        Me.radGenkakeFl_Cash.Checked = True
                    Case genmGenKakeFl.Mae
                        Me.radGenkakeFl_Mae.Checked = True
                    Case Else
                        Me.radGenkakeFl_Kake.Checked = True
                End Select

                'メモ
                g_sMemo = .MEMO
                ' g_sMemo keeps the full memo, and the button only reports whether it has
                ' non-blank content, so a memo of spaces counts as none. lblMemo shows the memo on
                ' one line by trimming it and turning each CR and LF into a space, so "a", CR, LF,
                ' "b" becomes "a", two spaces, "b".
                If .MEMO.Trim = "" Then
                    Me.btnMemo.Text = "メモ 無"
                    Me.btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    Me.btnMemo.Text = "メモ 有"
                    Me.btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If

                'メモ内容を1行で表示
                Me.lblMemo.Text = .MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")

                'ファイルパスを表示
                Me.lblFilePath.Text = .FILE_PATH
                ' The whole text becomes a link only when it contains a backslash. For example,
                ' "C:\a\b.xls" (10 characters) gets LinkArea(0, 10), while text without one gets
                ' an empty link area and plain black text.
                If .FILE_PATH.Contains("\") = True Then
                    'パスだけリンク表示にしクリックできるようにする
                    Me.lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    Me.lblFilePath.ForeColor = Control.DefaultForeColor
                    Me.lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    'パス区切りを含まないものはただのテキスト
                    Me.lblFilePath.LinkArea = New LinkArea(0, 0)
                    Me.lblFilePath.ForeColor = Color.Black
                    Me.lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If


            End With


            '========================画面下部のデータヘッダ及びデータ明細の入力================================
            'データ明細項目
            If SetSpdFromList(m_Rireki(0).Bd, m_Rireki(0).TUKA_CD, strErrMsg) <> 0 Then
                ' If the grid fill from the Bd list, using the currency code, fails, the method
                ' exits before the mode changes, so Finally falls back to InitErr.
                Exit Sub
            End If
            ' The notice label is shown only when this entry's log flag is Delete.
            With m_Rireki(0)

                'お知らせを設定する
                Me.lblNotice.Visible = (.LOG_FL = genmLogKbn.Delete)

                'ヘッダ採算情報
                SetNumericLabelText(Me.lblArariGak, .ArariGak)
                SetNumericLabelText(Me.lblArariRitu, .ArariRit)
                SetNumericLabelText(Me.lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(Me.lblNebikiSum, .NEBIKI_Sum)
                Select Case .TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        ' For the two external-tax modes, the pre-tax total is KIN_Sum plus
                        ' NEBIKI_Sum, so 10000 and 200 give 10200. Every other tax mode hides this
                        ' total and its title.
                        SetNumericLabelText(Me.lblZeiOffSum, .KIN_Sum + .NEBIKI_Sum)
                        Me.lblZeiOffSum_Title.Visible = True
                        Me.lblZeiOffSum.Visible = True
                    Case Else
                        Me.lblZeiOffSum_Title.Visible = False
                        Me.lblZeiOffSum.Visible = False
                End Select
                SetNumericLabelText(Me.lblZeiSum, .ZEI_Denpyo)
                ' The tax total title reads as the external-tax total for DenSoto and
                ' DenMeisaiSoto and as the internal-tax total for DenUti. For any other mode it is
                ' blanked and hidden together with its value.
                Select Case .TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        With Me.lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                            Me.lblZeiSum.Visible = True
                        End With
                    Case genmTaxProcFl.DenUti
                        With Me.lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                            Me.lblZeiSum.Visible = True
                        End With
                    Case Else
                        With Me.lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                            Me.lblZeiSum.Visible = False
                        End With
                End Select
                SetNumericLabelText(Me.lblGokeiKin, .GokeiKin)
                SetNumericLabelText(Me.lblGokeiGaika, .Gaika_Sum)
            End With
            '==============================================================================================

            'モード設定
            SubChangeMode(MyMode.QuickDsp)

            setFocusCtl = btnF12

            flgSeikou = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            ' Any failure, including an early Exit Sub, leaves flgSeikou False here and switches
            ' the form to InitErr mode before it is re-enabled.
            If flgSeikou = False Then
                'エラーのときCloseボタンのモード属性を設定　固定
                SubChangeMode(MyMode.InitErr)
            End If
            Me.Enabled = True
            Me.Show()
            Try
                If Not setFocusCtl Is Nothing AndAlso setFocusCtl.Enabled = True Then
                    setFocusCtl.Focus()
                Else
                    Me.SelectNextControl(Me.pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                setFocusCtl = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '************************************************************************************************
    '　機能：モード遷移sub（初期モードへ戻る）
    '　引数：なし
    '  戻値：なし
    '************************************************************************************************
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""
        Try

            ' Only RirekiDsp leads back: it returns to key entry without clearing the fields,
            ' unlike SubModeKeyInp. When m_bAutoDenpyoBox is set, a synthetic F4 KeyDown is passed
            ' to txtJyuNo's handler to repeat that key's action. In any other mode, nothing
            ' happens.
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    SubChangeMode(MyMode.KeyInp)
                    Me.txtJyuNo.Focus()

                    '自動表示の場合は再表示
                    If m_bAutoDenpyoBox Then
                        Dim key As New KeyEventArgs(Keys.F4)
                        txtJyuNo_KeyDown(Me.txtJyuNo, key)
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    '再表示時に共通で使用するフォーム変数のNothing化及び初期化
    Private Sub HensuuClear_On_DataInput()
        Dim strErrMsg As String = ""
        Try
            ' The grid, the history list and the position are reset together so that a position
            ' left from an earlier order cannot index the emptied list. Header labels that were
            ' filled from a history entry are blanked as well.
            Me.spd1_Main.RowCount = 0
            m_Rireki.Clear()
            Me.m_nRirekiPos = 0

            'ヘッダ
            Me.lblRirekiPos.Text = "" 'ヘッダ枠外の右上
            Me.lblRirekiCnt.Text = "" 'ヘッダ枠外の右上
            Me.lblInpManRm.Text = ""
            Me.lblMntYmd.Text = ""
            Me.lblLogFl.Text = ""
            Me.lblMntPgId.Text = ""
            Me.lblMntPcNm.Text = ""
            Me.lblDenpyoSyu.Text = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#Region "                          入力チェック"

    '************************************************************************************************
    '　機能：Fn1押下時の入力チェック
    '　引数：PO_FocusCtl - (O)エラー時にフォーカス設定を行うコントロール
    '       PO_ErrMsg - (O)エラー時のエラーメッセージ
    '  戻値：0=正常、0以外=エラー
    '************************************************************************************************
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' -255 is the default result, so every Exit Function before the final assignment returns a
        ' nonzero error.
        ErrCheck_1 = -255       'てきとー

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
            Dim intRtn As Integer

            ' Only empty text is rejected here; the reads below go by m_nDataNo, not by the text.
            If txtJyuNo.Text = "" Then
                PO_FocusCtl = txtJyuNo
                PO_ErrMsg = "受注Noを入力して下さい。"
                Exit Function
            End If

            '受注データヘッダログから該当受注No最新履歴を取得する
            intRtn = Read_DR06_JYU_HD_LOG(m_nDataNo, PO_ErrMsg)
            ' Read_DR06_JYU_HD_LOG appends log rows to m_Rireki, oldest first. Only negative
            ' results stop here, so its not-found result 15 falls through, and an empty history is
            ' caught by the Count check below.
            If intRtn < 0 Then
                PO_FocusCtl = txtJyuNo
                Exit Function
            End If
            'データヘッダの内容を取得する
            intRtn = Read_D06_JYU_HD(m_nDataNo, PO_ErrMsg)
            ' Only a negative result from the current-header read is treated as an error here.
            If intRtn < 0 Then
                PO_FocusCtl = txtJyuNo
                Exit Function
            End If
            'データがない場合
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtJyuNo
                PO_ErrMsg = "入力された受注Noは存在しません。"
                Exit Function
            End If

            '最終の履歴のログ区分が0ならば直前の履歴と比較
            If m_Rireki.Count > 1 Then
                ' When the newest entry has LOG_FL 0, it is compared with the entry before it. A
                ' CompareDataList result of 50 means they differ, and all entries are kept. A
                ' result of 0 means they match, so the newest is dropped and three entries become
                ' two. Any other result is an error with the message that was set.
                If CInt(m_Rireki(m_Rireki.Count - 1).LOG_FL) = 0 Then
                    intRtn = CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                    Select Case intRtn
                        Case 50
                            '相違→削除を含む履歴を表示する
                        Case 0
                            '一致→最終の履歴をなかったことにする
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else
                            'データ不正
                            PO_FocusCtl = txtJyuNo
                            Exit Function
                    End Select
                End If
            End If

            ' The position starts at the newest entry, the last index, so three entries give
            ' position 2.
            m_nRirekiPos = m_Rireki.Count - 1 '最新の位置をセットしておく

            '得意先情報を取得
            intRtn = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            ' A GetOneToksk result of 0 copies the customer record. A result of 15 is accepted and
            ' leaves a blank customer. Anything else fails with the message GetOneToksk set.
            If intRtn = 0 Then
                m_Toksk = m_clsToksk.myData
            ElseIf intRtn = 15 Then
                m_Toksk.Initialize()
            Else
                'GetOneTokskでエラーメッセージはセットしている
                PO_FocusCtl = txtJyuNo
                Exit Function
            End If

            ' Zero is returned only after all steps have passed.
            ErrCheck_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function


    '************************************************************************************************
    '　機能：現在の伝票番号にクイック表示を行う場合の入力チェック
    '　引数：PO_ErrMsg - (O)エラー時のエラーメッセージ
    '  戻値：0=正常、0以外=エラー
    '************************************************************************************************
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' Uses the same -255 default as ErrCheck_1, so every early exit reports an error.
        ErrCheck_QuickDsp = -255       'てきとー

        Try
            PO_ErrMsg = ""
            Dim intRtn As Integer

            'データヘッダの内容を取得する
            intRtn = Read_D06_JYU_HD(m_nDataNo, PO_ErrMsg)
            'データがない場合
            If intRtn <> 0 Then
                ' When the current-header read returns 15, the log is read for Delete entries
                ' only, so a deleted order can still be shown. A second 15 means neither source
                ' has the order, and any other code fails with its message.
                If intRtn = 15 Then
                    intRtn = Read_DR06_JYU_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                    If intRtn = 0 Then
                        '正常

                    ElseIf intRtn = 15 Then
                        'どちらにもない→これは想定できない
                        PO_ErrMsg = "指定された受注伝票は存在しません。" & vbCrLf & _
                                    "（受注データヘッダ　データNo[" & CStr(m_nDataNo) & "]）"
                        Exit Function
                    Else
                        '読み込みエラー　メッセージはセット済み
                        Exit Function
                    End If
                Else
                    '読み込みエラー　メッセージはセット済み
                    Exit Function
                End If
            End If

            ' Quick display always uses the first loaded entry, at position 0.
            m_nRirekiPos = 0

            '得意先情報を取得
            intRtn = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If intRtn = 0 Then
                m_Toksk = m_clsToksk.myData
            ElseIf intRtn = 15 Then
                m_Toksk.Initialize()
            Else
                'GetOneTokskでエラーメッセージはセットしている
                Exit Function
            End If

            ErrCheck_QuickDsp = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function
#End Region

#Region "                          データを読み込む"


    Private Function Read_DR06_JYU_HD_LOG(ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_DelOnly As Boolean = False) As Integer
        ' -255 is the default result. 15 means the query reported Com01Err.Inv, and 0 means every
        ' row was added to m_Rireki.
        Read_DR06_JYU_HD_LOG = -255       'てきとー

        Dim sql As New System.Text.StringBuilder
        Dim intRtn As Com01Def.Com01Err
        Dim dsData As DataSet = Nothing
        Dim stHd As New typHd

        Try
            PO_ErrMsg = ""

            ' Single quotes in the company code are doubled because the code is concatenated into
            ' SQL string literals.
            Dim strKaiCd As String = Replace(gstrKaiCd, "'", "''")

            '指定された伝票番号の最新の履歴を取得する
            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" JHL.*, ")
            ' ISNULL turns names from unmatched LEFT JOINs into empty strings, so a log row whose
            ' area, staff, office or entering-staff code has no master row still loads.
            sql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" DR06_JYU_HD_LOG AS JHL ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            sql.AppendLine("   TI.TIKU_CD = JHL.TIKU_CD AND ")
            sql.AppendLine("   TI.KAISYA_CD = '" & strKaiCd & "'")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sql.AppendLine("   TN.TAN_CD = JHL.TAN_CD AND ")
            sql.AppendLine("   TN.KAISYA_CD = '" & strKaiCd & "'")
            sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            sql.AppendLine("   JG.JIGYOU_CD = JHL.JIGYOU_CD AND ")
            sql.AppendLine("   JG.KAISYA_CD = '" & strKaiCd & "'")
            ' M29_TANTO is joined a second time, on INPMAN, to return the entering staff's name as
            ' INPMAN_RM, separately from the TAN_CD name.
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            sql.AppendLine("   TN2.TAN_CD = JHL.INPMAN AND ")
            sql.AppendLine("   TN2.KAISYA_CD = '" & strKaiCd & "'")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" JHL.JDATA_NO = " & CStr(PI_JDataNo) & " AND ")
            ' With PI_DelOnly set, only rows whose LOG_FL is Delete are returned.
            If PI_DelOnly = True Then
                sql.AppendLine(" JHL.LOG_FL = " & CStr(genmLogKbn.Delete) & " AND ")
            End If
            sql.AppendLine(" JHL.KAISYA_CD = '" & strKaiCd & "' ")
            sql.AppendLine("ORDER BY ")
            ' Ascending MNT_YMD puts the oldest entry first, so the last list index is the newest
            ' entry, which the callers rely on.
            sql.AppendLine(" JHL.MNT_YMD ")

            dsData = New DataSet()
            intRtn = gcnnMain.ExecuteAdapter(sql.ToString, dsData, "")

            If intRtn <> 0 Then
                ' Com01Err.Inv maps to 15 with no message. Other failures set a message and keep
                ' the -255 default.
                If intRtn = Com01Def.Com01Err.Inv Then
                    Read_DR06_JYU_HD_LOG = 15
                Else
                    PO_ErrMsg = "受注履歴データヘッダの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            'データをリストにセットする
            'ウォーターフォールの先頭が古い
            For ii As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                Dim dr As DataRow = dsData.Tables(0).Rows(ii)
                ' Each row fills stHd, and Read_DR07_JYU_BD_LOG then loads its detail lines before
                ' the entry is added. A detail failure stops the loop, leaving the rows already
                ' added in m_Rireki.
                SetToStructHd(dr, stHd)

                '明細を取得して追加する
                If Read_DR07_JYU_BD_LOG(stHd, PO_ErrMsg) < 0 Then
                    Exit Function
                End If

                m_Rireki.Add(stHd)
            Next

            Read_DR06_JYU_HD_LOG = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed in Finally, so it is released on every path, including
                ' the early exits above.
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function


#End Region

End Class
