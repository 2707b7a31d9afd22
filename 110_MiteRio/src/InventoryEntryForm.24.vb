' Holds the entry screen's helper routines for stock movement slips: it maps slip-type codes to
' the process-type combo and to which warehouse and date fields show, applies per-user or shared
' field-skip settings, sizes the header group and detail spread, and enables detail-menu items for
' a row. Stock checks record each warehouse/item pair (or warehouse/item/lot triple) in
' m_ZaikoChecked or m_ZaikoChecked_Lot and pass the computed stock to JudgeZaiko. Saving runs in
' bgwKousin on a worker thread and reports through m_BgKousin. After it completes, the
' AfterBgwKousin handler shows the messages, and SubAfterKousinBtn moves the screen on or returns
' focus to where it was set. CheckHyojiPG keeps asking until a target screen is closed or the user
' cancels.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' 入出庫入力：呼出元から書き起こした画面ルーチン（処理区分・倉庫表示・在庫チェック・更新処理）
''' </summary>
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "処理区分・倉庫"

    ''' <summary>
    ''' 伝区コードに対応する処理区分コンボのインデックスを返す（該当なしは SyoriKbnIdx.UnKnown）
    ''' </summary>
    Private Function GetSyoriKbnIdx(ByVal PI_DenkuCd As String) As Integer
        ' Returns the first item whose Tag text equals the trimmed code, so " 712" matches an item
        ' tagged "712". An item with no Tag compares as an empty string and can match only a blank
        ' code.
        Dim i As Integer
        For i = 0 To cboSyoriKbn.Items.Count - 1
            If CStr(cboSyoriKbn.Items(i).Tag) = Trim(PI_DenkuCd) Then
                Return i
            End If
        Next
        ' No match, including an empty combo, yields SyoriKbnIdx.UnKnown rather than a row index.
        Return SyoriKbnIdx.UnKnown
    End Function

    ''' <summary>
    ''' 伝区コードに応じて出庫倉庫・入庫倉庫・移動中倉庫と出庫日・入庫日の表示を切り替える
    ''' （711:入庫側のみ、712:出庫側のみ、710:両方と移動中倉庫、その他:出庫日のみ）
    ''' </summary>
    Private Sub ChangeSoukoVisible(ByVal PI_DenkuCd As String)
        ' The three flags start False, so any code outside the three cases hides every warehouse
        ' field and the inbound date.
        Dim bNyu As Boolean
        Dim bSyu As Boolean
        Dim bIdo As Boolean

        ' The code is trimmed first, so padded values such as "710 " still pick their case.
        Select Case Trim(CStr(PI_DenkuCd))
            Case "711"
                bNyu = True
            Case "712"
                bSyu = True
            Case "710"
                bNyu = True
                bSyu = True
                bIdo = True
        End Select

        lblNyuSouko_Title.Visible = bNyu
        txtNyuSoukoCd.Visible = bNyu
        lblNyuSoukoRm.Visible = bNyu
        lblInYmd_Title.Visible = bNyu
        txtInYmd.Visible = bNyu

        lblSyuSouko_Title.Visible = bSyu
        txtSyuSoukoCd.Visible = bSyu
        lblSyuSoukoRm.Visible = bSyu
        ' 出庫日は入庫以外のすべての処理区分で入力する
        lblOutYmd_Title.Visible = (Trim(CStr(PI_DenkuCd)) <> "711")
        txtOutYmd.Visible = (Trim(CStr(PI_DenkuCd)) <> "711")

        ' Only the transfer code 710 shows the in-transit warehouse. For example, 711 shows only
        ' the inbound warehouse and date and hides the outbound date.
        lblIdoSouko_Title.Visible = bIdo
        txtIdoSoukoCd.Visible = bIdo
        lblIdoSoukoRm.Visible = bIdo
    End Sub

    ''' <summary>
    ''' 倉庫マスタレコードを画面の倉庫情報へ写す
    ''' </summary>
    Private Sub SetSoukoStruct(ByVal PI_Souko As FK02.gtypSouko_Rec, ByRef PO_Souko As typSouko)
        ' Initialize is called first so the target starts from its initialized state instead of
        ' keeping earlier values in fields not copied below.
        PO_Souko.Initialize()
        ' If(x, "") turns a Nothing field into an empty string, so later Trim calls and
        ' comparisons on the copy always get a string.
        PO_Souko.SOUKO_CD = If(PI_Souko.SOUKO_CD, "")
        PO_Souko.SOUKO_RM = If(PI_Souko.SOUKO_RM, "")
        PO_Souko.JIGYOU_CD = If(PI_Souko.JIGYOU_CD, "")
        PO_Souko.MAIL = If(PI_Souko.MAIL, "")
    End Sub

#End Region

#Region "画面初期設定"

    ''' <summary>
    ''' 項目スキップテーブル(C11_KOUMOKU)の設定でスキップ項目を設定する（担当者別→共通）
    ''' </summary>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer
        ' Returns RTN_OK when nothing is configured. Only a failed read or an exception yields
        ' RTN_ERR with a message.
        Dim dbRcd As DataSet = Nothing
        Dim dbRet As Com01Def.Com01Err
        ' Takes only in-use rows (SIYO_KBN = 1) of slip class '7'. RTRIM on the stored person code
        ' lets a padded column match the trimmed login value.
        Const C_SQL As String = "SELECT A.KOUMOKU, A.CHECK_FL FROM C11_KOUMOKU AS A " &
                                "WHERE A.KAISYA_CD = @KAISYA_CD AND A.DEN_BNR_CD = '7' AND RTRIM(A.TAN_CD) = @TAN_CD AND A.SIYO_KBN = 1"
        Try
            PO_ErrMsg = ""

            dbRcd = New DataSet
            dbRet = FK01.gcnnMain.ExecuteAdapter(C_SQL, dbRcd, "",
                                                 New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd),
                                                 New SqlParameter("@TAN_CD", Trim(FK01.gstrInpMan)))
            If dbRet = Com01Def.Com01Err.Inv Then
                '担当者別の設定がないときは共通の設定を読み込む
                dbRcd = New DataSet
                dbRet = FK01.gcnnMain.ExecuteAdapter(C_SQL, dbRcd, "",
                                                     New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd),
                                                     New SqlParameter("@TAN_CD", ""))
                ' When neither the person's rows nor the shared rows give data, the screen keeps
                ' its default tab stops and still succeeds.
                If dbRet = Com01Def.Com01Err.Inv Then Return RTN_OK
            End If
            ' Any result other than Ok or Inv from either query is treated as a read failure.
            If dbRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                Return RTN_ERR
            End If

            For Each row As DataRow In dbRcd.Tables(0).Rows
                ' Only rows whose CHECK_FL is exactly 1 take effect. NULL or any other value
                ' leaves the item in the tab order.
                If IsDBNull(row("CHECK_FL")) OrElse CInt(row("CHECK_FL")) <> 1 Then Continue For
                Dim sKoumoku As String = Trim(CStr(row("KOUMOKU")))
                Select Case sKoumoku
                    ' Header items are skipped by removing them from the tab order.
                    Case "DEN_YMD" : txtDenYmd.TabStop = False
                    Case "OUT_YMD" : txtOutYmd.TabStop = False
                    Case "IN_YMD" : txtInYmd.TabStop = False
                    Case "TAN_CD" : txtTanCd.TabStop = False
                    Case "TEKI_CD" : txtTekiCd.TabStop = False
                    Case "TEKI_NM1" : txtTekiNm1.TabStop = False
                    Case "TEKI_NM2" : txtTekiNm2.TabStop = False
                    Case Else
                        '明細項目（項目名＝fldId の名前）
                        For i As Integer = 0 To fldId.Count_Dsp - 1
                            ' Only the displayed fields (the first fldId.Count_Dsp) are searched,
                            ' and the first field with that name is marked. A name that matches
                            ' nothing is ignored.
                            If m_SpdInfo.Fld(i).Nm = sKoumoku Then
                                m_SpdInfo.Fld(i).IsSkip = True
                                Exit For
                            End If
                        Next
                End Select
            Next

            Return RTN_OK

        Catch ex As Exception
            ' GetFrame(0) of a fresh stack trace is the current method, so the message ends with
            ' this class and method name. The same pattern recurs in the routines below.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return RTN_ERR
        Finally
            ' The DataSet is disposed on every path, including the early returns.
            If dbRcd IsNot Nothing Then dbRcd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' ヘッダーパネル内の行パネルの下端に合わせて伝票ヘッダーグループの高さを再設定する
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""
            ' Tracks the largest bottom edge among child Panels only. Other control types do not
            ' affect the height, and with no panel the value stays 0.
            Dim overIndex As Integer = 0
            For Each ctl As Control In HeaderPanel.Controls
                If TypeOf ctl Is Panel AndAlso ctl.Top + ctl.Height > overIndex Then
                    overIndex = ctl.Top + ctl.Height
                End If
            Next
            ' グループ枠の上端（パネル位置）と下端の余白を加える
            HeaderGroup.Height = HeaderPanel.Top + overIndex + (HeaderGroup.Height - HeaderPanel.Top - HeaderPanel.Height)
            Return RTN_OK
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return RTN_ERR
        End Try
    End Function

    ''' <summary>
    ''' 明細スプレッドの初期設定（列数、選択方法、非表示列）
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""

            ' Block selection is turned off on the control and single-cell selection is set on the
            ' sheet, so users act on one cell at a time.
            MainSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spd1_Main
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' Columns from ColCnt_Dsp up to ColCnt_All hold values that are never shown and
                ' are hidden next.
                .ColumnCount = m_SpdInfo.ColCnt_All

                '見えない項目の列
                For c As Integer = m_SpdInfo.ColCnt_Dsp To m_SpdInfo.ColCnt_All - 1
                    .Columns(c).Visible = False
                Next
                '表示項目のない列
                Dim bDisp(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                ' A displayed field marks its start column and the next ColSpan−1 columns, and a
                ' ColSpan of 0 counts as 1. For example, Retu 3 with ColSpan 2 marks columns 3 and
                ' 4. Marks past the displayed width are dropped.
                For i As Integer = 0 To fldId.Count_Dsp - 1
                    With m_SpdInfo.Fld(i)
                        If .IsDisp Then
                            For c As Integer = .Retu To .Retu + Math.Max(.ColSpan, 1) - 1
                                If c < bDisp.Length Then bDisp(c) = True
                            Next
                        End If
                    End With
                Next
                ' Any displayed column that no visible field covers is hidden, so gaps in the
                ' layout do not show as empty columns.
                For c As Integer = 0 To bDisp.Length - 1
                    If Not bDisp(c) Then .Columns(c).Visible = False
                Next
            End With

            Return RTN_OK
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return RTN_ERR
        End Try
    End Function

#End Region

#Region "明細メニュー"

    ''' <summary>
    ''' 指定行に対する明細メニュー（在庫・行挿入・行アップ・行ダウン）の使用可否を設定する
    ''' </summary>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""

            ' Rounds each row down to the first row of its detail record, which spans DanSuu
            ' spread rows. For example, DanSuu 2, m_curRow 5 and PI_Row 8 give tops 4 and 8. The
            ' editor then moves to row 9, keeping the same line within the record and the same
            ' column.
            Dim curTop As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            Dim argTop As Integer = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)
            Call HideEditor(True)
            Call ShowEditor(m_curRow + (argTop - curTop), m_curCol, True)

            '最終明細（追加用の空明細を除く）
            Dim lastRow As Integer = spd1_Main.RowCount - 1
            ' When row adding is allowed, the final record is the blank one for new input. For
            ' example, RowCount 10 and DanSuu 2 give lastRow 7.
            If m_GamenKyoka.RowAdd Then lastRow -= m_SpdInfo.DanSuu

            ' The stock menu needs only a row inside the spread, regardless of edit permissions.
            StockMenu.Enabled = (0 <= PI_Row AndAlso PI_Row <= spd1_Main.RowCount - 1)
            ' Inserting requires edit and add rights and a row no lower than the last real record,
            ' so the blank record cannot be the insert point.
            mnuRowIns.Enabled = m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowAdd AndAlso PI_Row <= lastRow
            ' Moving up is refused within the first record (rows below DanSuu), and moving down
            ' within the last real record. With DanSuu 2 and lastRow 7, up is allowed for rows 2–7
            ' and down for rows 0–5.
            mnuRowUp.Enabled = m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov AndAlso
                               m_SpdInfo.DanSuu - 1 < PI_Row AndAlso PI_Row <= lastRow
            mnuRowDown.Enabled = m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov AndAlso
                                 0 <= PI_Row AndAlso PI_Row <= lastRow - m_SpdInfo.DanSuu

            ' Returns 0 on success and -255 on an exception, with the message in PO_ErrMsg.
            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

#End Region

#Region "在庫チェック"

    ''' <summary>
    ''' ロット在庫チェック（PI_CalcKbn 0:入庫側 1:出庫側）。100:最低在庫割れ/マイナス 200:最大在庫超過 0:正常 -255:エラー
    ''' </summary>
    Private Function ZaikoCheckLot(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String,
                                   ByVal PI_LotRen As Integer, ByRef PO_ErrMsg As String, ByVal PI_CalcKbn As Integer) As Integer
        Try
            PO_ErrMsg = ""
            ' The trimmed values are the ones cached and compared, so padded codes do not create
            ' separate entries.
            PI_SoukoCd = Trim(PI_SoukoCd) : PI_SoukoRm = Trim(PI_SoukoRm) : PI_HinCd = Trim(PI_HinCd)

            'チェック済みの倉庫・商品・ロットは再チェックしない
            If m_ZaikoChecked_Lot Is Nothing Then ReDim m_ZaikoChecked_Lot(0)
            ' Index 0 is left empty and the search starts at 1. A triple already listed returns
            ' RTN_OK at once, so each warehouse/item/lot is judged at most once while the list
            ' lives.
            For i As Integer = 1 To m_ZaikoChecked_Lot.Length - 1
                If m_ZaikoChecked_Lot(i).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked_Lot(i).HIN_CD = PI_HinCd AndAlso
                   m_ZaikoChecked_Lot(i).LOT_RENBAN = PI_LotRen Then Return RTN_OK
            Next
            ' The triple is recorded before the stock is computed, so it is not computed again
            ' even when this call ends in an error or a warning.
            Dim n As Integer = m_ZaikoChecked_Lot.Length
            ReDim Preserve m_ZaikoChecked_Lot(n)
            With m_ZaikoChecked_Lot(n)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
                .LOT_RENBAN = PI_LotRen
            End With

            Dim wkZai As FKDef_input.typDef_input_GenZaiko = Nothing
            ' Stock is computed as of m_KjnDate.ZaikoKjnYmd, and PI_CalcKbn chooses the inbound or
            ' outbound side.
            Dim rtn As Integer = CalcGenZaikoLot(PI_SoukoCd, PI_HinCd, PI_LotRen, m_KjnDate.ZaikoKjnYmd, wkZai, PO_ErrMsg, PI_CalcKbn)
            If rtn = RTN_ERR Then Return RTN_ERR
            ' A result that is neither RTN_OK nor RTN_ERR skips the judgment and counts as normal.
            If rtn <> RTN_OK Then Return RTN_OK

            ' The target text names the warehouse, item and lot serial and ends in a line break
            ' before JudgeZaiko appends its wording.
            Return JudgeZaiko(wkZai, "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & "（ロット連番＝ " & PI_LotRen & "）" & vbNewLine, PO_ErrMsg)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return RTN_ERR
        End Try
    End Function

    ''' <summary>
    ''' 在庫チェック（PI_CalcKbn 0:入庫側 1:出庫側）。100:最低在庫割れ/マイナス 200:最大在庫超過 0:正常 -255:エラー
    ''' </summary>
    Private Function ZaikoCheck(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String,
                                ByRef PO_ErrMsg As String, ByVal PI_CalcKbn As Integer) As Integer
        Try
            PO_ErrMsg = ""
            PI_SoukoCd = Trim(PI_SoukoCd) : PI_SoukoRm = Trim(PI_SoukoRm) : PI_HinCd = Trim(PI_HinCd)

            'チェック済みの倉庫・商品は再チェックしない
            If m_ZaikoChecked Is Nothing Then ReDim m_ZaikoChecked(0)
            ' Works like ZaikoCheckLot but keys the list on warehouse and item alone, so different
            ' lots of one item share a single check.
            For i As Integer = 1 To m_ZaikoChecked.Length - 1
                If m_ZaikoChecked(i).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked(i).HIN_CD = PI_HinCd Then Return RTN_OK
            Next
            Dim n As Integer = m_ZaikoChecked.Length
            ReDim Preserve m_ZaikoChecked(n)
            With m_ZaikoChecked(n)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
            End With

            Dim wkZai As FKDef_input.typDef_input_GenZaiko = Nothing
            ' RTN_ERR is passed up, and any other non-OK result is treated as nothing to report.
            Dim rtn As Integer = CalcGenZaiko(PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, wkZai, PO_ErrMsg, PI_CalcKbn)
            If rtn = RTN_ERR Then Return RTN_ERR
            If rtn <> RTN_OK Then Return RTN_OK

            Return JudgeZaiko(wkZai, "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品", PO_ErrMsg)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return RTN_ERR
        End Try
    End Function

    ''' <summary>
    ''' 最新実在庫（棚卸数量区分が重量なら重量、他は数量）を最低在庫・最大在庫と比べる
    ''' </summary>
    Private Function JudgeZaiko(ByVal PI_Zai As FKDef_input.typDef_input_GenZaiko, ByVal PI_Target As String, ByRef PO_ErrMsg As String) As Integer
        Dim jitu As Decimal
        Dim name As String
        ' The stocktake quantity setting decides whether weight or count is compared, and the
        ' message names the chosen measure.
        If FK01.gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
            jitu = PI_Zai.JituJur : name = "重量"
        Else
            jitu = PI_Zai.JituSur : name = "数量"
        End If
        ' The value is formatted with m_sZaikoSurFormat for display only; the comparisons use the
        ' raw Decimal.
        Dim sVal As String = Format(jitu, m_sZaikoSurFormat)

        ' The minimum test runs first, so stock below the minimum returns 100 without checking the
        ' maximum. With a minimum of 0, only negative stock can fail, hence the separate wording.
        ' For example, minimum 0 with stock -3 reports minus, and minimum 10 with stock 8 reports
        ' below minimum.
        If PI_Zai.SaiteiZai > jitu Then
            If PI_Zai.SaiteiZai = 0 Then
                PO_ErrMsg = PI_Target & "の最新実在庫" & name & "がマイナスになっています。" & vbNewLine & "（最新実在庫" & name & "＝ " & sVal & " ）"
            Else
                PO_ErrMsg = PI_Target & "の最新実在庫" & name & "が最低在庫を割り込んでいます。" & vbNewLine & "（最新実在庫" & name & "＝ " & sVal & " ）"
            End If
            Return 100
        End If
        ' A maximum of 0 turns off the upper check. For example, maximum 50 with stock 60 returns
        ' 200, while maximum 0 never does.
        If PI_Zai.SaidaiZai <> 0 AndAlso jitu > PI_Zai.SaidaiZai Then
            PO_ErrMsg = PI_Target & "の最新実在庫" & name & "が最大在庫を超過しています。" & vbNewLine & "（最新実在庫" & name & "＝ " & sVal & " ）"
            Return 200
        End If
        Return RTN_OK
    End Function

#End Region

#Region "更新処理"

    ''' <summary>
    ''' 更新用明細リストの明細SEQを振る（新規明細は前回の最大明細SEQの次から）
    ''' </summary>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""
            ' New slips number from 1, and edited slips continue after the highest sequence the
            ' stored slip used. For example, Max_MEI_SEQ 5 and two new lines give 6 and 7.
            Dim wkMeiSeq As Integer = If(m_Mode = MyMode.AddEntry, 0, m_NskOld.Max_MEI_SEQ)
            For i As Integer = 0 To m_NskNew.Bd.Count - 1
                Dim bd As StockMovementSlips.MovementLine = m_NskNew.Bd(i)
                ' Only added lines still at 0 are numbered, so lines that already carry a sequence
                ' keep it.
                If bd.KousinSiji = StockMovementSlips.UpdateAction.Add AndAlso bd.MEI_SEQ = 0 Then
                    wkMeiSeq += 1
                    bd.MEI_SEQ = wkMeiSeq
                End If
                ' Each element is written back, which makes the new number persist if MovementLine
                ' is a structure read as a copy.
                m_NskNew.Bd(i) = bd
            Next
            Return RTN_OK
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return RTN_ERR
        End Try
    End Function

    'バックグラウンド処理の更新処理（MsgBox表示不可）
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        Dim rtn As Integer
        Try
            ' Runs on the worker thread, so results and messages go into m_BgKousin for the
            ' completion handlers to show.
            Select Case m_BgKousin.TaskType
                Case bgKousinType.DataInsert
                    ' Only insert also returns a slip-number message and a warning message.
                    rtn = _voucherManager.InsertOneDenpyo(m_NskNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.DenNoMsg, m_BgKousin.SaiWrnMsg)
                Case bgKousinType.DataUpdate
                    rtn = _voucherManager.UpdateOneDenpyo(m_NskNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                Case bgKousinType.DataDelete
                    rtn = _voucherManager.DeleteOneDenpyo(m_NskOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                ' An unknown task type exits without setting Result, leaving whatever value
                ' m_BgKousin already holds.
                Case Else
                    Exit Sub
            End Select
            Select Case rtn
                Case RTN_OK
                    m_BgKousin.Result = bgKousinResult.Ok
                ' Codes -150 and -100 become Warikomi, which the screen handling below treats like
                ' success except for the default date and reopening the lookup. All other non-zero
                ' codes are errors.
                Case -150, -100
                    m_BgKousin.Result = bgKousinResult.Warikomi
                Case Else
                    m_BgKousin.Result = bgKousinResult.Err
            End Select
        Catch ex As Exception
            ' An exception from the voucher manager becomes an error result with a message instead
            ' of escaping the worker.
            m_BgKousin.Result = bgKousinResult.Err
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            m_BgKousin.ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' In a WinForms application this event comes back on the UI thread, where message boxes
        ' and focus changes are allowed. It raises AfterBgwKousin for the handler below.
        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_D41_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        ' The warning and slip-number messages are shown before the result is processed, whatever
        ' the outcome.
        If m_BgKousin.SaiWrnMsg <> "" Then
            MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If m_BgKousin.DenNoMsg <> "" Then
            MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' Any non-Ok result, Warikomi included, gets a generic message if the worker left none, so
        ' it still produces a message box.
        If m_BgKousin.Result <> bgKousinResult.Ok AndAlso m_BgKousin.ErrMsg = "" Then
            m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
        End If
        SubAfterKousinBtn()
    End Sub

    ''' <summary>
    ''' 更新後（または更新前に中断した後）の画面処理：成功時は次の入力へ、失敗時はエラー箇所へ戻す
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim rtMsg As String = ""
        Dim bAutoBox As Boolean = False
        Try
            ' An Err result changes no mode. Only the focus handling and messages in Finally apply
            ' to it.
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            ' The default slip date is carried forward only on a clean Ok, not on
                            ' Warikomi.
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                m_KjnDate.DefaultDenYmd = m_NskNew.DEN_YMD
                            End If
                            '次の伝票の倉庫指定へ（伝票Noの採番もここで行う）
                            Call BeginAddMode()
                        Case bgKousinType.DataUpdate
                            ' After an update or delete, the screen returns to voucher selection
                            ' with focus on the slip number and remembers whether the lookup
                            ' should reopen.
                            Call SubChangeMode(MyMode.EditSelectVoucher)
                            m_BgKousin.FocusCtl = txtDenNo
                            bAutoBox = m_bAutoDenpyoBox
                        Case bgKousinType.DataDelete
                            Call SubChangeMode(MyMode.DeleteSelectVoucher)
                            m_BgKousin.FocusCtl = txtDenNo
                            bAutoBox = m_bAutoDenpyoBox
                    End Select
            End Select
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            rtMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' The form is re-enabled in Finally, so an exception above cannot leave it unusable.
            Me.Enabled = True
            Try
                ' A stored spread row (not -1) takes priority over a stored control, and the
                ' control is focused only if it is enabled.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    MainSpread.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf m_BgKousin.FocusCtl IsNot Nothing AndAlso m_BgKousin.FocusCtl.Enabled Then
                    m_BgKousin.FocusCtl.Focus()
                End If
                ' FocusCtl is cleared so the next save starts without an old target. Focus errors
                ' are swallowed so the messages below still appear.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try
            ' Worker errors are shown before any exception message raised in this method.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If rtMsg <> "" Then
                MessageBox.Show(rtMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '伝票指定から来た場合は伝票参照を再表示
            If bAutoBox AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                ' Simulating F4 on txtDenNo reopens the voucher lookup after a clean update or
                ' delete when m_bAutoDenpyoBox was set.
                txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
            End If
        End Try
    End Sub

#End Region

#Region "別PG起動"

    ''' <summary>
    ''' 起動しようとする画面が表示中かを調べる。0:表示されていない（起動可）、-255:表示中またはエラー
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Try
            ' The check repeats each time the user confirms with OK, so closing the other screen
            ' and pressing OK lets the call succeed.
            Dim hWnd As IntPtr = IntPtr.Zero
            PO_ErrMsg = ""
            Do
                ' RTN_OK means the target is not open. Result 15 means it is, and its window is
                ' brought to the front before the user is asked.
                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                    Case RTN_OK
                        Return RTN_OK
                    Case 15
                        If FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then Return RTN_ERR
                        ' With no process name there is nothing to offer, so the user gets a
                        ' notice and the call fails.
                        If PI_SyoriNm = "" Then
                            MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return RTN_ERR
                        End If
                    Case Else
                        Return RTN_ERR
                End Select
            Loop While MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbNewLine &
                                       PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME,
                                       MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> DialogResult.Cancel
            ' Reached when the user chooses Cancel, so declining also returns RTN_ERR.
            Return RTN_ERR
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return RTN_ERR
        End Try
    End Function

#End Region

End Class
