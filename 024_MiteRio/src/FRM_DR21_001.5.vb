' Loads a purchase order (発注) by its header data number and shows it read-only on this form, both
' for quick reference and for building the full history list. The reads all append to the shared
' list m_Rireki. The header table supplies the current record, with LOG_FL forced to 0. The log
' table supplies history records ordered by MNT_YMD. Each header structure is filled with its body
' lines and totals by a matching body read before it is appended. HensuuClear_On_DataInput must
' run before loading, since no read clears the list. The functions start their result at -255, set
' 0 only on success, and pass the text to show back through a ByRef message.
Option Strict On
Option Explicit On
Imports System.Text

Partial Public Class FRM_DR21_001
    Inherits FRM_COM01_001

#Region "関数・サブルーチン"
    'クイック参照
    Private Sub SubModeQuickDsp(ByVal PI_HDataNo As Integer)
        ' Shows the order whose header data number is PI_HDataNo in QuickDsp mode. Any early exit
        ' or exception leaves blnSucceed False, so the Finally block switches to InitErr instead.
        ' The collected strErrMsg is shown only after the form is enabled again and focus is set.
        Dim strErrMsg As String = ""
        Dim objCtl As System.Windows.Forms.Control = Nothing
        Dim blnSucceed As Boolean = False

        Try
            ' Disabling the form blocks user input while controls are refilled; the Finally block
            ' always enables it again, even after an exception.
            Me.Enabled = False

            ' The list must be empty before ErrCheck_QuickDsp runs, because its reads only append
            ' to m_Rireki and everything below reads entry 0.
            Call HensuuClear_On_DataInput()
            m_nDataNo = PI_HDataNo

            ' A nonzero result skips all display code; the message set by the check is shown by
            ' the Finally block.
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                Exit Try
            End If

            '-------------------
            '[ヘッダ部]
            '-------------------
            With m_Rireki(0)               '履歴は1件のみ
                txtHtuNo.Text = .HTU_NO                                 '発注№
                lblJyuNo.Text = .JYU_NO                                 '受注№

                lblSirskCd.Text = .SIRSK_CD                             '仕入先
                lblSirskNm1.Text = .SIRSK_NM1
                lblSirskNm2.Text = .SIRSK_NM2

                Call SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)           '税区分
            End With

            With m_Rireki(0)               '履歴は1件のみ
                'NULL は "" に置き換わっているのでチェック不要
                lblDenYmd.Text = ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)                                '伝票年月
                ' The stored YMD string is turned back into a date so the label can carry the
                ' weekday: the date part uses the invariant yyyy/MM/dd form, while the (ddd)
                ' suffix uses the current culture's short day name.
                Dim dtNoukiYmd As DateTime = Com06_ToDate(.NOUKI_YMD, Com06.DATESTR_TYPE.YMD)
                lblNoukiYmd.Text = dtNoukiYmd.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & dtNoukiYmd.ToString("(ddd)")     '納期

                lblTanCd.Text = .TAN_CD                     '担当者
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM               '事業所
                lblGotantou.Text = .GOTANTOU                '御担当者
                lblChokusoCd.Text = .CHOKUSO_CD             '直送先CD
                lblChokusoNm1.Text = .CHOKUSO_NM1           '直送会社名
                lblChokusoNm2.Text = .CHOKUSO_NM2           '直送支店名
                lblPostNo.Text = .POST_NO                   '郵便番号
                lblAdr1.Text = .ADR1                        '住所１（県）
                lblAdr2.Text = .ADR2                        '住所２（市区郡）
                lblAdr3.Text = .ADR3                        '住所２（町村）
                lblAdr4.Text = .ADR4                        '住所２（字丁目）
                lblTelNo.Text = .TELNO                      '電話番号
                lblFaxNo.Text = .FAXNO                      'FAX番号
                lblTikuCd.Text = .TIKU_CD                   '地区
                lblTikuNm.Text = .TIKU_NM
                lblKenmei.Text = .KENMEI                    '件名
                lblTekiCd.Text = .TEKI_CD                   '摘要
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2

                '---------------------------------------------------------
                '2018/09/15 ADD BEGIN
                '   通貨関連
                lblTukaCd.Text = .TUKA_CD
                Call SetNumericLabelText(lblRate, .RATE)
                '2018/09/15 ADD END
                '---------------------------------------------------------

                g_sShipVia = .SHIP_VIA
                lblShipVia.Text = .SHIP_VIA

                '-------------------
                '領収書出力区分
                '-------------------
                Select Case .GENKAKE_FL
                    ' Exactly one radio button ends up checked: any GENKAKE_FL other than Cash or
                    ' Mae, including unexpected values, falls to Kake.
                    Case FKDef.genmGenKakeFl.Cash
                        radGenkakeFl_Cash.Checked = True
                    Case FKDef.genmGenKakeFl.Mae
                        radGenkakeFl_Mae.Checked = True
                    Case Else
                        radGenkakeFl_Kake.Checked = True
                End Select

                '-------------------
                'メモ、画像
                '-------------------
                '2014/05/22 ADD BEGIN
                g_sMemo = .MEMO
                '2014/05/22 ADD END

                'メモ
                If .MEMO.Trim() = "" Then
                    ' A memo that is only whitespace counts as absent and gets the off color. The
                    ' memo label below flattens line breaks by replacing CR and LF each with a
                    ' space, so a CRLF pair becomes two spaces.
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = btnColorMemoOn
                End If

                'メモ内容
                lblMemo.Text = .MEMO.Trim().Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")

                'ファイルパス
                lblFilePath.Text = .FILE_PATH
                ' Only a path containing a backslash becomes a link spanning its whole text.
                ' Otherwise the link area has length 0 and the text is plain black with no
                ' underline, so a bare name is not offered as a link.
                If .FILE_PATH.Contains("\") Then
                    '"\"を含むパスをハイパーリンク表示
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = System.Windows.Forms.Control.DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

            End With

            '-------------------
            '[ボディ部]
            '-------------------
            If SetSpdFromList(m_Rireki(0).Bd, m_Rireki(0).TUKA_CD, strErrMsg) <> 0 Then
                ' The grid is filled from entry 0's body lines with its currency code; a nonzero
                ' result skips the totals and the mode change and ends in InitErr.
                Exit Try
            End If

            With m_Rireki(0)               '履歴は1件のみ
                '削除データ表示
                If .LOG_FL = FKDef.genmLogKbn.Delete Then
                    ' The notice depends only on LOG_FL. Read_D21_HTU_HD sets it to 0 in its
                    ' query, and the log read takes it from the log row.
                    Me.lblNotice.Visible = True
                Else
                    Me.lblNotice.Visible = False
                End If

                '伝票計
                Call SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                ' The tax caption follows TAX_PROC_FL: DenSoto and DenMeisaiSoto show 外税計, DenUti
                ' shows 内税計, and any other mode hides both the caption and the amount.
                If .TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Or .TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    With Me.lblZeiSum_Title
                        .Text = "外税計"
                        .Visible = True
                    End With
                    Me.lblZeiSum.Visible = True
                ElseIf .TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    With Me.lblZeiSum_Title
                        .Text = "内税計"
                        .Visible = True
                    End With
                    Me.lblZeiSum.Visible = True
                Else
                    With Me.lblZeiSum_Title
                        .Text = ""
                        .Visible = False
                    End With
                    Me.lblZeiSum.Visible = False
                End If
                ' The amount is written in every mode, even when hidden; ZEI_Denpyo comes from the
                ' body read.
                Call SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)

                '伝票合計
                Call SetNumericLabelText(lblGokeiKin, .GokeiKin)

                '外貨計
                Call SetNumericLabelText(lblGokeiGaika, .Gaika_Sum)
            End With

            ' The mode changes only after every field is filled, so a failure above never leaves
            ' the form in QuickDsp.
            Call SubChangeMode(MyMode.QuickDsp)

            ' btnF12 gets focus in the Finally block only if it is still enabled after the mode
            ' change.
            objCtl = btnF12
            blnSucceed = True

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this
            ' method's class and name, not the place the exception was thrown.
            Dim st As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If blnSucceed = False Then
                ' Reached for any failure: ErrCheck_QuickDsp, SetSpdFromList or an exception.
                Call SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True
            Me.Show()
            Try
                If (Not objCtl Is Nothing) AndAlso objCtl.Enabled Then
                    objCtl.Focus()
                Else
                    ' Without a target, focus goes to the next tab-stop control after pnlHd,
                    ' searching nested controls and wrapping around. Any exception while focusing
                    ' is swallowed by the empty Catch, so it cannot replace the real message.
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                objCtl = Nothing
            Catch ex As Exception

            End Try

            ' The message box comes last so the form is visible and enabled behind it.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'イニシャライズ
    Private Sub SubModeInit()
        ' Acts only when the form is showing history (RirekiDsp): it switches to key input while
        ' the loaded history stays in place and focuses the order number. If m_bAutoDenpyoBox is
        ' set, it runs txtHtuNo's F4 handling. In any other mode it does nothing.
        Dim strErrMsg As String = ""

        Try
            '=============================================================================
            '履歴データを保持したまま新規入力モードに遷移する場合
            '=============================================================================
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    '入力モードに移行する
                    Call SubChangeMode(MyMode.KeyInp)

                    '伝票NoにFocusをSet
                    Call txtHtuNo.Focus()

                    '自動伝票選択
                    If m_bAutoDenpyoBox Then    'Ctrl見てる,環境設定ON
                        ' The handler is called directly with a made-up F4 KeyEventArgs, so only
                        ' the code in txtHtuNo_KeyDown runs, with no real key event.
                        Call txtHtuNo_KeyDown(txtHtuNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'データ入力後 参照系変数クリア
    Private Sub HensuuClear_On_DataInput()
        ' Empties the grid, the history list m_Rireki and its position, and blanks the history
        ' labels. SubModeQuickDsp calls this before loading, so reads that only append start from
        ' an empty list.
        Dim strErrMsg As String = ""

        Try
            spd1_Main.RowCount = 0
            m_Rireki.Clear()
            m_nRirekiPos = 0

            'ヘッダーコントロール初期化
            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""
            lblDenpyoSyu.Text = ""

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'エラーチェック 伝票データ画面
    Private Function ErrCheck_1(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer
        ' Checks the order number and builds the full history for m_nDataNo: log rows first in
        ' MNT_YMD order, then the current header row last. txtHtuNo is only checked for emptiness;
        ' the queries use m_nDataNo, which must already be set. On failure the result stays -255,
        ' PO_ErrMsg holds the text and PO_FocusCtl points at txtHtuNo.
        ErrCheck_1 = -255
        Dim intRtn As Integer
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '-----------------------------------------------
            'ヘッダ部
            '-----------------------------------------------
            If txtHtuNo.Text = "" Then
                PO_FocusCtl = txtHtuNo
                PO_ErrMsg = "発注Noを入力して下さい。"
                Exit Try
            End If

            '---------------------------------------------------------------------------------
            '発注履歴データ
            '伝票番号とデータNoの関連チェック
            '足らない履歴部を復元する
            '---------------------------------------------------------------------------------
            'まず履歴をLOGテーブルから取得する
            intRtn = Read_DR21_HTU_HD_LOG(m_nDataNo, PO_ErrMsg)
            ' A negative code from either read stops the check with that read's own message.
            If intRtn < 0 Then
                PO_FocusCtl = txtHtuNo
                Exit Try
            End If

            '次にHEADERテーブルから取得する(該当伝票データNoだけを追加する)
            intRtn = Read_D21_HTU_HD(m_nDataNo, PO_ErrMsg)
            If intRtn < 0 Then
                PO_FocusCtl = txtHtuNo
                Exit Try
            End If

            ' A number with neither log nor header rows leaves the list empty, which is reported
            ' here.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtHtuNo
                PO_ErrMsg = "入力された発注Noは存在しません。"
                Exit Try
            End If

            '最後の履歴と直前履歴が同一かチェックし、同一なら最後の履歴を削除する
            If m_Rireki.Count > 1 AndAlso CInt(m_Rireki(m_Rireki.Count - 1).LOG_FL) = 0 Then
                ' When the last entry has LOG_FL 0, as the header row from Read_D21_HTU_HD does,
                ' and an earlier entry exists, the two are compared. A result of 0 removes the
                ' last entry, 50 keeps both, and any other code is an error. Example: 3 log rows
                ' plus the header give 4 entries; if the compare returns 0, the list drops to 3
                ' and m_nRirekiPos becomes 2.
                intRtn = CompareDataList(m_Rireki(m_Rireki.Count - 1), _
                                         m_Rireki(m_Rireki.Count - 2), _
                                         PO_ErrMsg)
                Select Case intRtn
                    Case 50
                        '履歴件数が変化ったのは念のため

                    Case 0
                        m_Rireki.RemoveAt(m_Rireki.Count - 1)

                    Case Else
                        PO_FocusCtl = txtHtuNo
                        Exit Try
                End Select
            End If

            '一番新しい履歴を代表表示する
            m_nRirekiPos = m_Rireki.Count - 1

            '発注先情報を取得
            intRtn = m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            ' The supplier is looked up by the shown entry's SIRSK_CD across all usage categories.
            ' A missing supplier (Inv) is not an error and only resets m_Sirsk; any other nonzero
            ' code fails the check.
            If intRtn = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf intRtn = CType(Com01Def.Com01Err.Inv, Integer) Then
                'レコード 0 件
                m_Sirsk.Initialize(False)
            Else
                'エラー
                PO_FocusCtl = txtHtuNo
                Exit Try
            End If

            ErrCheck_1 = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    'エラーチェック クイック参照
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' Loads one record for quick display. It reads the current header table first. Only if
        ' that read reports no data (Inv), it reads the log table, limited to rows whose LOG_FL is
        ' 4. It returns 0 on success, otherwise -255 with PO_ErrMsg set; m_Rireki must be empty
        ' beforehand because entry 0 is displayed.
        ErrCheck_QuickDsp = -255
        Dim intRtn As Integer
        Try
            PO_ErrMsg = ""
            '---------------------------------------------------------------------------------
            '発注データ
            '---------------------------------------------------------------------------------
            'まずHEADERテーブルから読む
            intRtn = Read_D21_HTU_HD(m_nDataNo, PO_ErrMsg)
            If intRtn <> 0 Then
                If intRtn = CType(Com01Def.Com01Err.Inv, Integer) Then
                    'データ無しの場合、LOGテーブルから読む
                    'NOTE:定時処理で削除された伝票があったと思われる

                    intRtn = Read_DR21_HTU_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                    If intRtn = CType(Com01Def.Com01Err.Inv, Integer) Then
                        ' The read's own not-found result is replaced by a message that includes
                        ' the data number, so the user sees which slip was asked for.
                        PO_ErrMsg = "指定された発注伝票は存在しません。" & ControlChars.CrLf & "（発注データヘッダ　データNo[" & m_nDataNo & "]）"
                    End If
                End If
                ' Any nonzero code left here ends the check. A header-table error other than Inv
                ' skips the log fallback.
                If intRtn <> 0 Then
                    Exit Try
                End If
            End If

            '一番新しい履歴を代表表示する
            m_nRirekiPos = 0

            '発注先情報を取得
            intRtn = m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            ' Index 0 is used here, unlike ErrCheck_1. On the header path it is the only entry; on
            ' the log path it is the earliest row by MNT_YMD if several match. A missing supplier
            ' (Inv) only resets m_Sirsk; any other nonzero code fails.
            If intRtn = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf intRtn = CType(Com01Def.Com01Err.Inv, Integer) Then
                'レコード 0 件
                m_Sirsk.Initialize(False)
            Else
                'エラー
                Exit Try
            End If

            ErrCheck_QuickDsp = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    'データ読込
    Private Function Read_DR21_HTU_HD_LOG(ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String, Optional PI_DelOnly As Boolean = False) As Integer
        ' Appends every log header row for PI_HDataNo and the login company, oldest MNT_YMD first.
        ' Each row gets its body lines from Read_DR22_HTU_BD_LOG. It returns 0, or Com01Err.Inv
        ' when the query reports it, or -255 on failure. Rows appended before a failing body read
        ' stay in m_Rireki.
        Read_DR21_HTU_HD_LOG = -255

        Dim intTmpCnt As Integer = 0
        Dim strSelect As New StringBuilder
        Dim result As Com01Def.Com01Err
        Dim dsBKYver As DataSet = Nothing
        ' One structure is used for every row and refilled by SetToStructHd before each append.
        Dim OneHd As New typHd                      '1件見出し格納構造体

        Try
            PO_ErrMsg = ""

            '- 見出し部 ----------------------------------------------------------------------
            strSelect.Length = 0
            strSelect.AppendLine("SELECT ")
            strSelect.AppendLine(" HHL.*, ")

            '2018/09/07 ADD BEGIN
            strSelect.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            ' ISNULL turns a name that the master lacks into empty text, so the name fields are
            ' filled even when no master row matches.
            strSelect.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSelect.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSelect.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            '2018/09/07 ADD END

            strSelect.AppendLine("FROM ")                                                                               '発注履歴ﾃﾞｰﾀﾍｯﾀﾞ
            strSelect.AppendLine(" DR21_HTU_HD_LOG AS HHL ")

            '2018/09/07 ADD BEGIN
            strSelect.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            ' Each LEFT JOIN is limited to the login company's master rows and keeps the log row
            ' when nothing matches. Single quotes in the company code are doubled so it stays one
            ' SQL literal.
            strSelect.AppendLine("   TI.TIKU_CD = HHL.TIKU_CD AND ")
            strSelect.AppendLine("   TI.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSelect.AppendLine("   TN.TAN_CD = HHL.TAN_CD AND ")
            strSelect.AppendLine("   TN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSelect.AppendLine("   JG.JIGYOU_CD = HHL.JIGYOU_CD AND ")
            strSelect.AppendLine("   JG.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSelect.AppendLine("   TN2.TAN_CD = HHL.INPMAN AND ")
            strSelect.AppendLine("   TN2.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            '2018/09/07 ADD END

            strSelect.AppendLine("WHERE ")
            strSelect.AppendLine(" HHL.HDATA_NO = " & PI_HDataNo & " AND ")
            ' The optional condition ends with AND, so the company condition that follows still
            ' completes the WHERE clause.
            If PI_DelOnly Then
                strSelect.AppendLine(" HHL.LOG_FL = " & 4 & " AND ")
            End If
            strSelect.AppendLine(" HHL.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine("ORDER BY ")
            ' Ascending MNT_YMD makes m_Rireki run from oldest to newest, which ErrCheck_1 relies
            ' on when it treats the last entry as the newest.
            strSelect.AppendLine(" HHL.MNT_YMD ")

            dsBKYver = New DataSet
            result = FK01.gcnnMain.ExecuteAdapter(strSelect.ToString, dsBKYver, "")
            ' Inv is returned as it is, before any row is read; the Finally block still disposes
            ' the DataSet.
            If result = Com01Def.Com01Err.Inv Then
                Return CType(Com01Def.Com01Err.Inv, Integer)
            ElseIf CInt(result) <> 0 Then
                PO_ErrMsg = "発注履歴データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            For intTmpCnt = 0 To dsBKYver.Tables(0).Rows.Count - 1
                SetToStructHd(dsBKYver.Tables(0).Rows(intTmpCnt), OneHd)

                ' The header is passed ByRef so the body read can add line totals and the lump-sum
                ' tax to it before it is appended.
                Dim intRtn As Integer = Read_DR22_HTU_BD_LOG(OneHd, PO_ErrMsg)  '明細部
                If intRtn < 0 Then
                    Exit Try
                End If

                m_Rireki.Add(OneHd)
            Next intTmpCnt

            Read_DR21_HTU_HD_LOG = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not dsBKYver Is Nothing Then
                    ' Errors while disposing are ignored so they cannot hide the read's result or
                    ' message.
                    dsBKYver.Dispose()
                    dsBKYver = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try
    End Function

    'データ読込
    Private Function Read_DR22_HTU_BD_LOG(ByRef P_OneHd As typHd, ByRef PO_ErrMsg As String) As Integer
        ' Loads the body lines of one header version, matched on its HDATA_NO, MNT_YMD and
        ' KAISYA_CD, and adds line totals to that header. Each history entry therefore gets only
        ' its own lines. It returns 0, or Com01Err.Inv when the query reports it, or -255 on
        ' failure.
        Read_DR22_HTU_BD_LOG = -255

        Dim intTmpCnt As Integer = 0
        Dim strSelect As New StringBuilder
        Dim result As Com01Def.Com01Err
        Dim dsBKYver As DataSet = Nothing
        Dim OneBd As New typBd                      '1件明細格納構造体

        Try
            PO_ErrMsg = ""

            '-- 明細部-----------------------------------------------------------------------
            strSelect.Length = 0
            strSelect.AppendLine("SELECT ")
            strSelect.AppendLine(" HBL.*, ")

            '2018/09/07 ADD BEGIN
            strSelect.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            ' When the joined row is missing, JLINE_NO falls back to 0 and the name columns to
            ' empty text.
            strSelect.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            strSelect.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            strSelect.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            strSelect.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSelect.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ")
            '2018/09/07 ADD END

            strSelect.AppendLine("FROM ")
            strSelect.AppendLine(" DR22_HTU_BD_LOG AS HBL ")

            '2018/09/07 ADD BEGIN
            strSelect.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSelect.AppendLine("   JB.JDATA_NO = HBL.JDATA_NO AND ")
            strSelect.AppendLine("   JB.JMEI_SEQ = HBL.JMEI_SEQ AND ")
            strSelect.AppendLine("   JB.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSelect.AppendLine("   DK.DENKU_CD = HBL.DENKU_CD AND ")
            strSelect.AppendLine("   DK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            strSelect.AppendLine("   SK.SOUKO_CD = HBL.SOUKO_CD AND ")
            strSelect.AppendLine("   SK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            strSelect.AppendLine("   HN.HIN_CD = HBL.HIN_CD AND ")
            strSelect.AppendLine("   HN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            strSelect.AppendLine("   HS.HIN_SYU_CD = HBL.HIN_SYU_CD AND ")
            strSelect.AppendLine("   HS.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            '2018/07/06 ADD BEGIN
            strSelect.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' The tax master join matches on the tax code alone, with no company condition.
            strSelect.AppendLine("  (HBL.KAZEI_CD = KH.KAZEI) ")
            '2018/07/06 ADD END
            '2018/09/07 ADD END


            strSelect.AppendLine("WHERE ")
            strSelect.AppendLine(" HBL.HDATA_NO = " & P_OneHd.HDATA_NO & " AND ")
            ' MNT_YMD ties the lines to the exact header version; it is compared as a quoted
            ' string with single quotes doubled.
            strSelect.AppendLine(" HBL.MNT_YMD = '" & Replace(P_OneHd.MNT_YMD, "'", "''") & "' AND ")
            strSelect.AppendLine(" HBL.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            strSelect.AppendLine("ORDER BY ")
            ' LINE_NO order keeps Bd in line order for the grid.
            strSelect.AppendLine(" HBL.LINE_NO ")

            dsBKYver = New DataSet
            result = FK01.gcnnMain.ExecuteAdapter(strSelect.ToString, dsBKYver, "")
            If result = Com01Def.Com01Err.Inv Then
                Return CType(Com01Def.Com01Err.Inv, Integer)
            ElseIf CInt(result) <> 0 Then
                PO_ErrMsg = "発注履歴データボディの読み込みに失敗しました。"
                Exit Try
            End If

            For intTmpCnt = 0 To dsBKYver.Tables(0).Rows.Count - 1
                ' The row whose LINE_NO equals gunyTAX_LAST_LINE_NO holds only the lump-sum tax.
                ' Its IKKATUZEI goes to the header, and the row is neither totalled nor added to
                ' Bd.
                If CInt(dsBKYver.Tables(0).Rows(intTmpCnt).Item("LINE_NO")) = gunyTAX_LAST_LINE_NO Then
                    '一括税処理の場合は最終行の一括税からデータを取得する
                    P_OneHd.IKKATUZEI_TaxLine = CDec(dsBKYver.Tables(0).Rows(intTmpCnt).Item("IKKATUZEI"))
                Else
                    ' Every other line adds its tax-excluded amount, tax, amount and
                    ' foreign-currency amount to the header's running totals and is then stored in
                    ' Bd. For example, lines of 3,000 and 7,000 with taxes 300 and 700 add 10,000
                    ' to KIN_Sum and 1,000 to ZEI_Sum.
                    SetToStructBd(dsBKYver.Tables(0).Rows(intTmpCnt), OneBd)

                    '明細計
                    P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF
                    P_OneHd.ZEI_Sum += OneBd.ZEI
                    P_OneHd.KIN_Sum += OneBd.KIN
                    P_OneHd.Gaika_Sum += OneBd.GAI_KIN

                    P_OneHd.Bd.Add(OneBd)
                End If
            Next intTmpCnt


            '伝票データの税合計(伝票テーブルから取得した明細データの合計から算出)
            Select Case P_OneHd.TAX_PROC_FL
                ' With a line tax total of 1,000, ZEI_Denpyo is 1,000 under DenSoto and
                ' DenMeisaiSoto, and 0 under every other mode.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    '伝票税計=明細外税合計
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                Case Else
                    '伝票税額=明細内税合計(ｾﾞﾛXXXX)
                    P_OneHd.ZEI_Denpyo = 0

            End Select


            '伝票データの伝票合計
            Select Case P_OneHd.TAX_PROC_FL
                ' Only DenSoto and DenMeisaiSoto add tax on top. With KIN_Sum 10,000 and
                ' ZEI_Denpyo 1,000 the total is 11,000; every other mode keeps GokeiKin equal to
                ' KIN_Sum, 10,000.
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    '伝票合計=伝票計+外税額
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    '伝票合計=伝票計(外税額を含むLEVELⅡも)
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum
            End Select

            ' Returning inside Try still runs the Finally block, so the DataSet is disposed on
            ' success as well.
            Return 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not dsBKYver Is Nothing Then
                    dsBKYver.Dispose()
                    dsBKYver = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try
    End Function

    'データ読込(伝票データ)
    Private Function Read_D21_HTU_HD(ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Reads the current header row for PI_HDataNo in the login company and loads its body
        ' lines through Read_D22_HTU_BD. It then appends the header to m_Rireki. It returns 0, or
        ' Com01Err.Inv when the query reports it, or -255 on failure.
        Read_D21_HTU_HD = -255

        Dim strSelect As New StringBuilder
        Dim result As Com01Def.Com01Err
        Dim dsBKYver As DataSet = Nothing
        Dim OneHd As New typHd                      '1件見出し格納構造体

        Try
            PO_ErrMsg = ""

            '- 見出し部 ----------------------------------------------------------------------
            strSelect.Length = 0
            strSelect.AppendLine("SELECT ")
            strSelect.AppendLine(" HH.*, ")
            ' A constant LOG_FL of 0 marks this entry as coming from the header table; ErrCheck_1
            ' tests the last entry for it before comparing it with the previous entry.
            strSelect.AppendLine(" 0 AS LOG_FL, ")

            '2018/09/07 ADD BEGIN
            strSelect.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            strSelect.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSelect.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSelect.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            '2018/09/07 ADD END

            strSelect.AppendLine("FROM ")                                                                               '発注ﾃﾞｰﾀﾍｯﾀﾞ
            strSelect.AppendLine(" D21_HTU_HD AS HH ")

            '2018/09/07 ADD BEGIN
            strSelect.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            strSelect.AppendLine("   TI.TIKU_CD = HH.TIKU_CD AND ")
            strSelect.AppendLine("   TI.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSelect.AppendLine("   TN.TAN_CD = HH.TAN_CD AND ")
            strSelect.AppendLine("   TN.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSelect.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ")
            strSelect.AppendLine("   JG.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSelect.AppendLine("   TN2.TAN_CD = HH.INPMAN AND ")
            strSelect.AppendLine("   TN2.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            '2018/09/07 ADD END

            strSelect.AppendLine("WHERE ")
            strSelect.AppendLine(" HH.HDATA_NO = " & PI_HDataNo & " AND ")
            strSelect.AppendLine(" HH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            dsBKYver = New DataSet
            result = FK01.gcnnMain.ExecuteAdapter(strSelect.ToString, dsBKYver, "")
            If result = Com01Def.Com01Err.Inv Then
                Return CType(Com01Def.Com01Err.Inv, Integer)
            ElseIf CInt(result) <> 0 Then
                PO_ErrMsg = "発注データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first row of the result is read.
            SetToStructHd(dsBKYver.Tables(0).Rows(0), OneHd)

            ' The body read runs before the append, so the stored header already carries its lines
            ' and totals; if it fails, nothing is added.
            Dim intRtn As Integer = Read_D22_HTU_BD(OneHd, PO_ErrMsg)    '明細部
            If intRtn < 0 Then
                Exit Try
            End If

            '構造体に追加
            m_Rireki.Add(OneHd)

            Read_D21_HTU_HD = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not dsBKYver Is Nothing Then
                    ' Errors while disposing are ignored so they cannot override the result or
                    ' message already set.
                    dsBKYver.Dispose()
                    dsBKYver = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try
        End Try
    End Function

#End Region

End Class
