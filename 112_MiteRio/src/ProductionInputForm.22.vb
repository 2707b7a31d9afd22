' Turns the form's input into insert, update or delete work for the bgwKousin background worker,
' and also builds a production-request mail as a mailto URI. Insert and update fill m_PrdNew.Bd
' from the grid with ReadSpdToList, call ValidateEntry, fill the m_PrdNew header fields from the
' controls with ReadHdControlsToStruct, and then call UpdateBdList. Delete only marks m_PrdOld and
' asks the user to confirm. When an operation gets far enough, it records its task type and the
' server time in m_BgKousin, resets m_BgKick and starts the worker. When it stops early, its
' Finally block fills m_BgKousin with an error result and focus position and calls
' SubAfterKousinBtn itself, so one follow-up routine handles both outcomes. Both read helpers
' report failure by returning -255, with the text in their ByRef message argument.
Option Strict On
Option Explicit On
Imports System.Text

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region " Windows フォーム デザイナで必要です "

#End Region

    '==========================================================================
    '機能      : メール送信
    '==========================================================================
    Private Sub SendMail()

        ' Stays empty when the mail is handed off; the Finally block shows a message box only when
        ' one of the two catches has filled it.
        Dim strErrMsg As String = ""

        Dim strBuilder As New StringBuilder()
        Dim strBody As String = ""


        Try
            '件名、本文等をStringBuilderに設定する
            '件名、本文等を設定する
            strBuilder.Length = 0
            ' Every AppendLine ends with the environment newline, which on Windows is the CR LF
            ' pair that the vbNewLine replacement below encodes.
            strBuilder.AppendLine("下記のとおり生産お願いします。")
            strBuilder.AppendLine("")
            strBuilder.AppendLine("生産伝票No：" & Me.txtDenNo.Text.Trim)
            strBuilder.AppendLine("")
            strBuilder.AppendLine("----------------------------------------------------------------------")
            strBuilder.AppendLine("完成品コード：" & Me.txtKanseihinCd.Text.Trim)
            strBuilder.AppendLine("完成品名：" & Me.lblKanseihinNm.Text.Trim)

            Dim strTaniNm As String = Me.m_Kanseihin.TANI_NM.Trim
            ' The quantity uses the shared display format from FK01, and the unit name from
            ' m_Kanseihin is appended straight after it with no separator.
            strBuilder.AppendLine("生産数量：" & Format(Me.txtSur.Value.Value, FK01.gstrFmtSurSyosuDisp) & strTaniNm)

            strBuilder.AppendLine("----------------------------------------------------------------------")
            strBuilder.AppendLine("")
            strBuilder.AppendLine(Me.txtMemo.Text.Trim)

            strBody = strBuilder.ToString

            ' "%" must be encoded first, or the "%" written by later replacements would be encoded
            ' again; for example "?" would become "%3F" and then "%253F".
            strBody = strBody.Replace("%", "%25")
            strBody = strBody.Replace("?", "%3F")
            strBody = strBody.Replace("#", "%23")
            strBody = strBody.Replace("&", "%26")
            strBody = strBody.Replace(",", "%2C")
            strBody = strBody.Replace(";", "%3B")
            strBody = strBody.Replace("""", "%22")
            ' Only the CR LF pair is turned into %0D%0A, so the mail client's body keeps the line
            ' layout of the StringBuilder text.
            strBody = strBody.Replace(vbNewLine, "%0D%0A")

            ' The recipient, cc and bcc are all empty strings, so the mail opens with addresses
            ' left for the user; the subject is inserted without encoding.
            COM08_OpenFile(String.Format("mailto:{0}?subject={1}&body={2}&cc={3}&bcc={4}", _
                "", "生産指示書", strBody, "", ""))

        Catch exWin32 As System.ComponentModel.Win32Exception
            ' A StackTrace created here has this method itself at frame 0, so the message names
            ' SendMail and its class, not the method that threw.
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = exWin32.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '==========================================================================
    '機能      : データ追加
    '==========================================================================
    Private Sub SubDataInsert()

        ' Row and column -1 and a Nothing control mean no grid cell or control to focus;
        ' ValidateEntry sets them through its ByRef arguments.
        Dim strErrMsg As String = ""
        Dim objErrCtl As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        ' Set only after RunWorkerAsync returns; the Finally block uses it to tell whether the
        ' worker will post the result or this method must.
        Dim blnBgStart As Boolean = False

        Try

            ' Reset at the start of insert, update and delete alike.
            Me.m_nSokudenType = enmSokudenType.None

            Call CellUpdateFromEditor(btnF5)
            ' Nothing in this method sets Enabled back to True, on success or on the error path.
            Me.Enabled = False
            'オペレーションログ書き込み
            Call FK01_WriteOpeLog("追加", "")

            ' Exit Sub still runs Finally, so a failing step becomes an error post carrying
            ' strErrMsg; the grid must be read before validation, and the header struct is filled
            ' before UpdateBdList.
            If Me.ReadSpdToList(strErrMsg) <> 0 Then Exit Sub
            If Me.ValidateEntry(objErrCtl, intErrRow, intErrCol, strErrMsg) <> 0 Then Exit Sub
            If Me.ReadHdControlsToStruct(strErrMsg) <> 0 Then Exit Sub
            If Me.UpdateBdList(strErrMsg) <> 0 Then Exit Sub

            '更新開始（別スレッド）
            With Me.m_BgKousin : .Initialize()
                .TaskType = bgKousinType.DataInsert
                ' Server time is read on the UI thread before the worker starts and travels to it
                ' in m_BgKousin.
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            Me.m_BgKick.Initialize()
            ' RunWorkerAsync throws InvalidOperationException while the worker is still busy; that
            ' lands in the catch with blnBgStart still False, so an error is posted instead.
            Me.bgwKousin.RunWorkerAsync()
            blnBgStart = True

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            ' Covers exceptions, failed helper steps and, in update and delete, the user answering
            ' No; in that last case strErrMsg is empty but Result is still Err.
            If Not blnBgStart Then
                '処理が実施されなかった場合は直ちにエラーポストして後処理
                With Me.m_BgKousin : .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = objErrCtl
                End With
                Call Me.SubAfterKousinBtn()
            End If
        End Try

    End Sub

    '==========================================================================
    '機能      : データ更新
    '==========================================================================
    Private Sub SubDataUpdate()

        Dim strErrMsg As String = ""
        Dim strConfMsg As String = ""
        Dim objErrCtl As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim blnBgStart As Boolean = False

        Try

            Me.m_nSokudenType = enmSokudenType.None

            Call CellUpdateFromEditor(btnF5)
            Me.Enabled = False

            If Me.ReadSpdToList(strErrMsg) <> 0 Then Exit Sub
            ' Unlike insert, update writes its log entry only after the grid has been read and
            ' validated.
            If Me.ValidateEntry(objErrCtl, intErrRow, intErrCol, strErrMsg) <> 0 Then Exit Sub
            'オペレーションログ書き込み
            Call FK01_WriteOpeLog("修正", "")
            If Me.ReadHdControlsToStruct(strErrMsg) <> 0 Then Exit Sub
            If Me.UpdateBdList(strErrMsg) <> 0 Then Exit Sub

            '伝票発行済チェック
            If Me.m_PrdOld.DENH_FL = 1 Then
                strConfMsg = strConfMsg & _
                        "伝票発行済みのデータを変更しようとしています。" & vbCrLf & _
                        "（[はい]を選択した場合は伝票の再発行をして下さい。）" & vbCrLf
            End If
            '仕入明細削除メッセージ・・なし
            '明細発生メッセージ
            If strConfMsg <> "" Then strConfMsg = strConfMsg & vbCrLf
            If strConfMsg <> "" Then
                ' Button2 (No) is the default, so pressing Enter cancels the update.
                If MessageBox.Show(strConfMsg & "この内容で更新してもよろしいですか？", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2) _
                        <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '更新開始（別スレッド）
            With Me.m_BgKousin : .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            Me.m_BgKick.Initialize()
            Me.bgwKousin.RunWorkerAsync()
            blnBgStart = True

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            If Not blnBgStart Then
                '処理が実施されなかった場合は直ちにエラーポストして後処理
                With Me.m_BgKousin : .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = objErrCtl
                End With
                Call Me.SubAfterKousinBtn()
            End If
        End Try

    End Sub

    '==========================================================================
    '機能      : データ削除
    '==========================================================================
    Private Sub SubDataDelete()

        Dim strErrMsg As String = ""
        Dim strConfMsg As String = ""
        Dim objErrCtl As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim blnBgStart As Boolean = False

        Try

            Me.m_nSokudenType = enmSokudenType.None

            ' Delete does not read or validate the grid; it acts only on the record loaded into
            ' m_PrdOld.
            Me.Enabled = False
            'オペレーションログ書き込み
            Call FK01_WriteOpeLog("削除", "")

            ' Set before the confirmation and not reset if the user answers No, so m_PrdOld keeps
            ' the Del instruction afterwards.
            Me.m_PrdOld.KousinSiji = ProductionSlipStore.EditAction.Del

            '伝票発行済チェック
            If Me.m_PrdOld.DENH_FL = 1 Then
                strConfMsg = strConfMsg & _
                        "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf
            End If
            '明細発生メッセージ
            If strConfMsg <> "" Then strConfMsg = strConfMsg & vbCrLf
            ' Unlike update, delete always asks for confirmation, with the issued-slip warning
            ' prepended when DENH_FL is 1.
            If MessageBox.Show(strConfMsg & "この伝票を削除してもよろしいですか？", _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) _
                    <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            '更新開始（別スレッド）
            With Me.m_BgKousin : .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            Me.m_BgKick.Initialize()
            Me.bgwKousin.RunWorkerAsync()
            blnBgStart = True

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            If Not blnBgStart Then
                '処理が実施されなかった場合は直ちにエラーポストして後処理
                With Me.m_BgKousin : .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = objErrCtl
                End With
                Call Me.SubAfterKousinBtn()
            End If
        End Try

    End Sub

    '==========================================================================
    '機能      : データ読込・・ヘッダのみコントロールから構造体へ
    '戻り値    : 0=正常終了、-255=エラー有り
    '==========================================================================
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' RTN becomes 0 only after the whole With block finishes, so any Exit Try or caught
        ' exception returns -255.
        Dim RTN As Integer = -255
        Dim intRtn As Integer

        Try

            PO_ErrMsg = ""

            With Me.m_PrdNew

                .KAISYA_CD = gstrKaiCd
                ' Fills .SETL_YMD from the slip date; any nonzero code stops the read, but only
                ' -100 sets a message, so other codes return -255 with an empty PO_ErrMsg.
                intRtn = FK01_CalcKessanYmd(Me.txtDenYmd.Text, .SETL_YMD)
                If intRtn <> 0 Then
                    If intRtn = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                    "伝票日付に入力することはできません。"
                    End If
                    Exit Try
                End If
                ' Its return code is ignored, unlike the settlement-date call above it.
                Call FK01_CalcMonSimYmd(Me.txtDenYmd.Text, .MON_SIMYMD)

                '詳細引数
                .JYU_NO = Me.OrderNoBox.Text
                .DEN_YMD = Me.txtDenYmd.Text
                .JDATA_NO = Me.m_Target.JDATA_NO
                .JYU_NO = Me.OrderNoBox.Text
                .JMEI_SEQ = Me.m_Target.JMEI_SEQ
                .JLINE_NO = Me._orderName.LINE_NO

                '入力データ
                .TAN_CD = Me.txtTanCd.Text
                .BUKA_CD = Me.m_Tanto.BUKA_CD
                .JIGYOU_CD = Me.m_Tanto.JIGYOU_CD
                .KANSEIHIN_CD = Me.txtKanseihinCd.Text
                ' A non-numeric lot serial label, including an empty one, is stored as 0 rather
                ' than raising an error.
                If IsNumeric(Me.lblLotRenban.Text) = True Then
                    .LOT_RENBAN = CType(Me.lblLotRenban.Text, Integer)
                Else
                    .LOT_RENBAN = 0
                End If
                .LOT_NO = Me.txtLotNo.Text.Trim
                .SELL_BY_YMD = Me.txtSellByYmd.Text.Trim
                .JUR_TANI = Me.m_Kanseihin.JUR_TANI_NM
                ' The warehouse code comes from the Tag of txtSoukoRm, not its text; a Nothing Tag
                ' gives a Nothing code.
                .SOUKO_CD = CType(Me.txtSoukoRm.Tag, String)
                .G_TANKA_FL = Me.lblGTankaFl.Text
                .SUR = Me.txtSur.Value.Value
                .JUR = Me.txtJur.Value.Value
                ' CType from text to Decimal throws InvalidCastException on empty or non-numeric
                ' text; the catch turns that into PO_ErrMsg and a -255 return.
                .TANKA = CType(Me.txtTanka.Text, Decimal)
                .KIN = CType(Me.KinLabel.Text, Decimal)
                .KIKAKU = Me.txtKikaku.Text
                .BIKOU = Me.txtBikou.Text
                .TANI_NM = Me.cboTaniNm.Text
                ' Every header saved here gets the Finish state, and YOTEI_YMD and END_YMD both
                ' take the end-date box.
                .PRD_STATE = genmPrdState.Finish
                .YOTEI_YMD = Me.txtEndYmd.Text
                .START_YMD = Me.txtStartYmd.Text
                .END_YMD = Me.txtEndYmd.Text
                .MEMO = Me.txtMemo.Text
                ' The issued flag is cleared on each save, whatever value m_PrdOld carried.
                .DENH_FL = 0
                .INPMAN = gstrInpMan
                .KANSEIHIN_NM1 = Me.m_Kanseihin.HIN_NM.Trim
                .KANSEIHIN_KIKAKU = Me.m_Kanseihin.HIN_NM2.Trim
                .KANSEIHIN_LOT_FL = Me.m_Kanseihin.LOT_FL
                .KANSEIHIN_TANI_JUR = Me.m_Kanseihin.TANI_JUR
                .KANSEIHIN_KNG_HSU_FL = Me.m_Target.KNG_HSU_FL

                .TAN_RM = Me.lblTanRm.Text
                .JIGYOU_RM = Me.lblJigyouRm.Text
                .SOUKO_RM = Me.txtSoukoRm.Text

                ' Only these two modes set the keys and the instruction; any other mode leaves
                ' DATA_NO, DEN_NO and KousinSiji as they were in m_PrdNew.
                Select Case Me.m_Mode
                    Case MyMode.AddDetailInput
                        .DATA_NO = 0
                        ' Add mode needs txtDenNo to hold an integer, or the cast throws into the
                        ' catch.
                        .DEN_NO = CType(Me.txtDenNo.Text, Integer)
                        .CNTER_Jyu = Me._orderName.Hd_CNTER
                        .KousinSiji = ProductionSlipStore.EditAction.Add
                    Case MyMode.EditDetailInput
                        ' Edit mode keeps the keys of the loaded record, so the update targets the
                        ' same slip.
                        .DATA_NO = Me.m_PrdOld.DATA_NO
                        .DEN_NO = Me.m_PrdOld.DEN_NO
                        .KousinSiji = ProductionSlipStore.EditAction.Update
                End Select

            End With

            RTN = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        End Try

        Return RTN

    End Function

    '==========================================================================
    '機能      : データ読込・・スプレッドよりリストへ
    '戻り値    : 0=正常終了、-255=エラー有り
    '==========================================================================
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        Dim RTN As Integer = -255
        Dim intRow As Integer
        Dim prdBd As New ProductionSlipStore.ProductionDetail
        Dim RowMax As Integer
        Dim intI As Integer

        Try

            PO_ErrMsg = ""

            ' The list is cleared on every call, so m_PrdNew.Bd always mirrors the current grid
            ' contents.
            m_PrdNew.Bd.Clear()

            '入力データ
            RowMax = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd Then RowMax = RowMax - Me.m_SpdInfo.DanSuu  '入力行が追加の場合、最後の行を除く
            With Me.m_SpdInfo
                ' An empty grid gives a negative upper bound, so the loop body never runs and an
                ' empty list is returned with 0.
                For intRow = 0 To (RowMax - .DanSuu + 1) Step .DanSuu
                    Dim prdBdOld_intRow As Integer
                    Dim intBRow As Integer

                    ' Field 21 holds the MEI_SEQ of the detail the row was loaded from; 0 marks a
                    ' row typed in on this screen.
                    prdBdOld_intRow = SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(21).Dan), .Fld(21).Retu)
                    If prdBdOld_intRow = 0 Then
                        '新規追加行

                        prdBd.Initialize()
                    Else
                        '既存行
                        '（prdBdOld_intRow がリスト上の何番目にあるかを調べる）
                        intI = -1
                        ' Linear search over the loaded details that stops at the first matching
                        ' MEI_SEQ.
                        For intBRow = 0 To (Me.m_PrdOld.Bd.Count - 1)
                            If Me.m_PrdOld.Bd(intBRow).MEI_SEQ = prdBdOld_intRow Then


                                intI = intBRow
                                Exit For
                            End If
                        Next intBRow
                        ' A sequence number missing from m_PrdOld.Bd aborts with -255, leaving the
                        ' rows already added in m_PrdNew.Bd.
                        If intI = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf & _
                                        "明細SEQ＝" & prdBdOld_intRow & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Try
                        End If

                        '見つかった明細行を更新用場所にコピー
                        prdBd = Me.m_PrdOld.Bd(intI)

                    End If

                    prdBd.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, (intRow + .Fld(0).Dan), .Fld(0).Retu)
                    ' The line number comes from the row header of the record's first physical
                    ' row; non-numeric header text gives 0.
                    With Me.spd1_Main.RowHeader.Cells(intRow, 0)
                        If IsNumeric(.Value) Then
                            prdBd.LINE_NO = CType(.Value, Integer)
                        Else
                            prdBd.LINE_NO = 0
                        End If
                    End With
                    prdBd.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(22).Dan), .Fld(22).Retu)
                    prdBd.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(1).Dan), .Fld(1).Retu)
                    prdBd.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(2).Dan), .Fld(2).Retu)
                    prdBd.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(3).Dan), .Fld(3).Retu)
                    prdBd.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(4).Dan), .Fld(4).Retu)
                    ' Warehouse cells are read only when warehouse use is enabled; otherwise the
                    ' loaded or initialized values stay.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        prdBd.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(5).Dan), .Fld(5).Retu)
                        prdBd.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(6).Dan), .Fld(6).Retu)
                    End If
                    prdBd.LOT_NO = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(7).Dan), .Fld(7).Retu)
                    prdBd.LOT_RENBAN = SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(8).Dan), .Fld(8).Retu)
                    prdBd.SELL_BY_YMD = SpdComm.GetCellValue_Date(spd1_Main, (intRow + .Fld(9).Dan), .Fld(9).Retu)
                    prdBd.G_TANKA_FL = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(10).Dan), .Fld(10).Retu)
                    prdBd.LOT_IN_YMD = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(31).Dan), .Fld(31).Retu)
                    prdBd.KOUSEI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(11).Dan), .Fld(11).Retu)
                    prdBd.SUR = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(12).Dan), .Fld(12).Retu)
                    prdBd.TANI_NM = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(13).Dan), .Fld(13).Retu)
                    prdBd.KOUSEI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(14).Dan), .Fld(14).Retu)
                    prdBd.JUR = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(15).Dan), .Fld(15).Retu)
                    prdBd.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(16).Dan), .Fld(16).Retu)
                    prdBd.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(17).Dan), .Fld(17).Retu)
                    prdBd.BIKOU = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(18).Dan), .Fld(18).Retu)
                    prdBd.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(19).Dan), .Fld(19).Retu)
                    ' The checkbox is stored as 1 or 0.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, (intRow + .Fld(20).Dan), .Fld(20).Retu) = True Then
                        prdBd.CHECK_MK = 1
                    Else
                        prdBd.CHECK_MK = 0
                    End If

                    prdBd.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, (intRow + .Fld(23).Dan), .Fld(23).Retu)
                    ' These CType casts from Integer to enum do no range check, so a value outside
                    ' the enum passes through unchanged.
                    prdBd.HIN_SYU_BNR = CType(SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(24).Dan), .Fld(24).Retu), genmHinSyuBnr)
                    prdBd.Hin_LOT_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(25).Dan), .Fld(25).Retu), genmLotFl)
                    prdBd.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(26).Dan), .Fld(26).Retu)
                    prdBd.Hin_HIRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, (intRow + .Fld(27).Dan), .Fld(27).Retu)
                    prdBd.Hin_ZAIKO_YOUHI = CType(SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(28).Dan), .Fld(28).Retu), genmZaikoYouhi)
                    prdBd.Hin_GENKA_HOU = CType(SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(29).Dan), .Fld(29).Retu), genmGenkaHou)
                    prdBd.Hin_KNG_HSU_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, (intRow + .Fld(30).Dan), .Fld(30).Retu), genmKngHsuFl)

                    prdBd.INPMAN = gstrInpMan
                    ' Every detail row is given a CNTER of -1, both new and existing ones.
                    prdBd.CNTER = -1
                    '更新指示を設定
                    If prdBdOld_intRow = 0 Then
                        '新規入力
                        If prdBd.DelChk = True Then
                            ' A new row that is also ticked for deletion becomes Skip; an existing
                            ' row becomes Del when ticked and Update otherwise, and an unticked
                            ' new row becomes Add.
                            prdBd.KousinSiji = ProductionSlipStore.EditAction.Skip
                        Else
                            prdBd.KousinSiji = ProductionSlipStore.EditAction.Add
                        End If
                    Else
                        '既存行
                        If prdBd.DelChk = True Then
                            prdBd.KousinSiji = ProductionSlipStore.EditAction.Del
                        Else
                            prdBd.KousinSiji = ProductionSlipStore.EditAction.Update
                        End If
                    End If

                    '更新リストに追加
                    m_PrdNew.Bd.Add(prdBd)

                Next intRow
            End With

            RTN = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        End Try

        Return RTN

    End Function

End Class
