' Validates a chosen source deposit slip, offers a picker list of slips, loads the billing
' destinations into the spread, recalculates the totals and starts the save. CheckFurikaeDenpyo
' loads the source slip into m_NykMoto, along with its customer and collection-method records. It
' then derives the billing closing date into BillingDateEditor and m_Joken.Syukei_SeiqYmd and
' calls GetNyukinGrp and GetSeqGaku before scanning dtSeqsk. SetSpdFromList copies dtSeqsk into
' spd1_Main, RefreshTotal reads the spread back into the total labels and writes the offsetting
' amount to the first record, and SubDataSave copies edited transfer amounts into dtSeqsk, checks
' them and hands off to bgwKousin. The functions return 0 on success and start at -255, so any
' early jump to ExitPath leaves a nonzero result.
Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class DepositTransferForm
    Inherits FRM_COM01_001

#Region "メンバー定数宣言"
#End Region

#Region "メソッド定義"
    '--------------------------------------------------------------------------------
    '   機能：振替元伝票チェック
    ' 引数：PO_ErrMsg : エラーの場合のエラーメッセージを返す
    ' 戻値：0:処理可 0以外:エラー
    '--------------------------------------------------------------------------------
    Private Function CheckFurikaeDenpyo(ByRef PO_ErrMsg As String) As Integer
        ' Starts as -255 so that every GoTo ExitPath and the Catch path return an error; only the
        ' end of the Try block sets 0.
        CheckFurikaeDenpyo = -255 'とりあえずシステムエラー
        Dim li_Ret As Integer
        ' Set once the user accepts the already-closed warning, so that prompt appears at most
        ' once however many rows match.
        Dim lblnErrDspOk As Boolean = False

        Try
            PO_ErrMsg = ""

            '処理年月日・対象年月日 範囲チェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' With the slashes stripped, both sides are 8-digit yyyymmdd strings, so string
                ' comparison orders them like dates; a blank limit skips its check.
                If gunyINP_MIN_YMD > lblDenYmd.Text.Replace("/", "") Then
                    PO_ErrMsg = "指定された入金伝票の日付が、" _
                                & "入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、処理できません。"
                    GoTo ExitPath
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If lblDenYmd.Text.Replace("/", "") > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "指定された入金日伝票の日付が、" _
                                & "入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")より後のため、処理できません。"
                    GoTo ExitPath
                End If
            End If

            ' Loads the source slip into m_NykMoto; a result of 15 gets the not-found message,
            ' while any other failure keeps whatever message GetOneDenpyo set.
            li_Ret = m_clsNyk.GetOneDenpyo(m_Target.DATA_NO, m_NykMoto, PO_ErrMsg, False)
            If li_Ret <> 0 Then
                If li_Ret = 15 Then
                    PO_ErrMsg = "入力された伝票Noは存在しません。"
                End If
                GoTo ExitPath
            End If

            '振替元データは、他の振替伝票の対象とはなり得ない
            If m_NykMoto.FURI_OYA_DATA_NO <> 0 Then
                PO_ErrMsg = "指定された伝票は入金振替処理で作成された振替伝票のため、処理できません"
                GoTo ExitPath
            End If

            '得意先情報
            m_Toksk.Initialize(False)
            With m_clsToksk
                ' A result of 15 is reported as the slip's customer code having been removed from
                ' the customer master; other failures keep the message from GetOneToksk.
                li_Ret = .GetOneToksk(m_NykMoto.TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                If li_Ret = 0 Then
                    m_Toksk = m_clsToksk.myData
                Else
                    If li_Ret = 15 Then
                        PO_ErrMsg = "システムエラーです。" _
                                    & vbCrLf & vbCrLf & "指定伝票の得意先コード（" & m_NykMoto.TOKSK_CD & "）が得意先マスタから削除されているため、" _
                                    & vbCrLf & "処理を続行できません"
                    End If
                    GoTo ExitPath
                End If
            End With
            ' Only a customer with a deposit group can be a transfer source; a blank group ends
            ' the check here.
            If m_Toksk.NYUKIN_GRP_KBN.Trim = "" Then
                PO_ErrMsg = "指定伝票の得意先には入金グループが設定されていません。" _
                            & vbCrLf & "入金グループが設定されている得意先の入金伝票のみ、振替処理が可能です。"
                GoTo ExitPath
            End If

            '回収方法情報
            m_Kaisyu.Initialize()
            ' Looks up the customer's collection method KAISYU_CD1, passing 1; the KAISYU_MON_1 it
            ' returns feeds the closing-date calculation below.
            li_Ret = m_clsKaisyu.GetOneKaisyu(m_Toksk.KAISYU_CD1, 1, m_Kaisyu, PO_ErrMsg)
            If li_Ret <> 0 Then
                If li_Ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" _
                                & vbCrLf & vbCrLf & "入金伝票の請求先の回収方法が回収方法マスタから削除されているため、" _
                                & vbCrLf & "処理を続行できません"
                End If
                GoTo ExitPath
            End If

            '請求締切日をセットする
            Dim li_YM As String
            Dim dtmTemp As Date
            dtmTemp = Com06_ToDate(m_NykMoto.DEN_YMD, DATESTR_TYPE.YMD)
            ' Moves the slip date back by KAISYU_MON_1 months; for example, a value of 1 moves a
            ' slip in month M to month M-1, and 0 keeps the same month. Only the year and month
            ' are used after this.
            dtmTemp = dtmTemp.AddMonths(((0) - (m_Kaisyu.KAISYU_MON_1)))
            li_YM = dtmTemp.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Builds a yyyyMM string followed by a two-digit day: the "0#" format pads SIME_YMD1,
            ' so 5 becomes "05" and 25 stays "25", before Com06_99toDD converts it.
            BillingDateEditor.Text = Com06.Com06_99toDD(li_YM & m_Toksk.SIME_YMD1.ToString("0#"))
            ' Clears the editor's modified flag so that this value set by code is not treated as a
            ' user edit.
            DirectCast(BillingDateEditor, GrapeCity.Win.Editors.EditBase).Modified = False
            ' The same text becomes the closing date that GetSeqGaku receives below.
            m_Joken.Syukei_SeiqYmd = BillingDateEditor.Text

            '入金グループを取得
            li_Ret = GetNyukinGrp(PO_ErrMsg)
            If li_Ret <> 0 Then
                GoTo ExitPath
            End If

            '締日に基づく集計対象の請求先を取得
            li_Ret = GetSeqGaku(m_Joken.Syukei_SeiqYmd, True, PO_ErrMsg)
            If li_Ret <> 0 Then
                GoTo ExitPath
            End If
            For li_Row As Integer = 0 To dtSeqsk.Rows.Count - 1
                Dim drSeqsk As DataRow = dtSeqsk.Rows(li_Row)
                Dim Tmp_TokskRm As String = CType(dtSeqsk.Rows(li_Row).Item("TOKSK_RM"), String).Trim & "(" & CType(dtSeqsk.Rows(li_Row).Item("SEQSK_CD"), String).Trim & ") "
                Dim Tmp_SeikyuSimeYmd As String = Com06_99toDD(CType(dtSeqsk.Rows(li_Row).Item("SEIQ_SIM_YMD"), String).Trim)
                Dim Tmp_SeikyuKakuteiYmd As String = Com06_99toDD(CType(dtSeqsk.Rows(li_Row).Item("SEIQ_KAKUTEI_YMD"), String).Trim)
                Dim Tmp_SimeYmd As String = Com06_99toDD(CType(dtSeqsk.Rows(li_Row).Item("SIME_YMD_NEW"), String).Trim)

                '請求確定済み
                If Tmp_SeikyuKakuteiYmd <> "" AndAlso Tmp_SeikyuKakuteiYmd >= Tmp_SimeYmd Then
                    PO_ErrMsg = Tmp_TokskRm & " が " & Com06_DayFmt(Tmp_SeikyuKakuteiYmd) & " で請求確定済みのため、処理できません"
                    GoTo ExitPath
                End If

                '請求締切済み
                If Not lblnErrDspOk Then
                    ' A closing already done on or after the new date only warns. No is the
                    ' default button, and any answer other than Yes ends the check with -255 and
                    ' an empty message.
                    If Tmp_SeikyuSimeYmd <> "" AndAlso Tmp_SeikyuSimeYmd >= Tmp_SimeYmd Then
                        If MessageBox.Show(Com06_DayFmt(Tmp_SimeYmd) & " の請求締切済みの請求先があります。処理を続行しますか？" _
                                        & vbCrLf & vbCrLf & "（[はい]を押下した場合は、再度" & Com06_DayFmt(Tmp_SimeYmd) & "の請求締切処理を行って下さい。）" _
                                        , "入金振替処理", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            GoTo ExitPath
                        Else
                            lblnErrDspOk = True
                        End If
                    End If
                End If

                '転記機能が「可」でない場合、転記済み伝票は再作成不可
                If CInt(drSeqsk.Item("KO_TENSO_FL")) = 1 Then
                    If gunyTENKIKYOKA_KBN <> genmKyokaKbn.Ari Then
                        PO_ErrMsg = "以前に作成した入金振替伝票が転記済みのため、処理できません"
                        GoTo ExitPath
                    End If
                End If
            Next

            CheckFurikaeDenpyo = 0
        Catch ex As Exception
            ' Builds the message from the exception text plus this method's type and name, both
            ' taken from the current stack frame.
            Dim StMe As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMe.GetMethod.ReflectedType.ToString & vbCrLf & StMe.GetMethod.Name
        End Try
ExitPath:
    End Function

    '--------------------------------------------------------------------------------
    '   機能：ラベルの更新（数値型）
    ' 引数：PI_Label : 更新するラベル
    '       PI_Value : 値
    '--------------------------------------------------------------------------------
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        If PI_Label Is Nothing Then Exit Sub

    End Sub

#End Region

#Region "関数定義"

    '--------------------------------------------------------------------------------
    '   機能：入金伝票を参照画面に表示する
    ' 引数：PI_DataLst  : 参照画面に表示するデータリスト
    '       PO_SelIdx   : 参照画面で選択された行のPI_DataLst上のインデックス
    ' 戻値：0:選択　0以外:未選択、エラー
    '--------------------------------------------------------------------------------
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of ReceiptDataAccess.ReceiptHeader), ByRef PO_SelIdx As Integer) As Integer
        ' Returns 0 only when the picker reports a selection; PO_SelIdx is reset to 0 first and
        ' then set by FK05.ShowSansyo as an index into PI_DataLst.
        ShowSansyoForDenNo = -255
        Dim lc_Msg As String = ""

        Dim colStyles As FK05.gtypFK05ColStyles = Nothing
        Dim lst_Datas As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim objData As FK05.gtypFK05Data = Nothing

        Try
            PO_SelIdx = 0

            '列の情報
            colStyles.Initialize()
            ' The first three columns stay fixed while the list scrolls.
            colStyles.FrozenColCnt = 3
            With colStyles.Col_0
                ' A width of 0 keeps the data number in each row without showing it.
                .Title = "データNo" : .HAlign = CellHorizontalAlignment.Right : .Width = 0 : .Visible = True
            End With
            With colStyles.Col_1
                .Title = "伝票No" : .HAlign = CellHorizontalAlignment.Right : .Width = 70 : .Visible = True
            End With
            With colStyles.Col_2
                .Title = "入金日" : .HAlign = CellHorizontalAlignment.Center : .Width = 80 : .Visible = True
            End With
            With colStyles.Col_3
                .Title = "得意先略名" : .HAlign = CellHorizontalAlignment.Left : .Width = 120 : .Visible = True
            End With
            With colStyles.Col_4
                .Title = "伝票金額" : .HAlign = CellHorizontalAlignment.Right : .Width = 100 : .Visible = True
            End With
            With colStyles.Col_5
                .Title = "担当者略名" : .HAlign = CellHorizontalAlignment.Left : .Width = 80 : .Visible = True
            End With
            With colStyles.Col_6
                .Title = "摘要１" : .HAlign = CellHorizontalAlignment.Left : .Width = 120 : .Visible = True
            End With
            With colStyles.Col_7
                .Title = "摘要２" : .HAlign = CellHorizontalAlignment.Left : .Width = 120 : .Visible = True
            End With

            'データの作成
            With lst_Datas
                .Clear()
                For li_Row As Integer = 0 To PI_DataLst.Count - 1
                    objData.Initialize()
                    objData.Fld_0 = CStr(PI_DataLst(li_Row).DATA_NO)
                    objData.Fld_1 = CStr(PI_DataLst(li_Row).DEN_NO)
                    objData.Fld_2 = PI_DataLst(li_Row).DEN_YMD
                    ' Only an 8-character date is reformatted with slashes; any other value is
                    ' shown as stored.
                    If objData.Fld_2.Length = 8 Then objData.Fld_2 = ToYMDFormat(objData.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)
                    objData.Fld_3 = PI_DataLst(li_Row).TOKSK_RM
                    ' Amounts are shown with thousands separators; for example, 1234567 becomes
                    ' 1,234,567.
                    objData.Fld_4 = PI_DataLst(li_Row).TOTAL_KIN.ToString("#,##0")
                    objData.Fld_5 = PI_DataLst(li_Row).TAN_RM
                    objData.Fld_6 = PI_DataLst(li_Row).TEKI_NM1
                    objData.Fld_7 = PI_DataLst(li_Row).TEKI_NM2
                    .Add(objData)
                Next
            End With

            If FK05.ShowSansyo(Me, "伝票No", colStyles, lst_Datas, PO_SelIdx) <> 0 Then
                ' Leaving through GoTo still runs Finally; lc_Msg is empty at that point, so no
                ' message box appears.
                GoTo ExitPath
            End If

            ShowSansyoForDenNo = 0
        Catch ex As Exception
            Dim StMe As StackFrame = New StackTrace().GetFrame(0)
            lc_Msg = ex.Message & vbCrLf & vbCrLf & StMe.GetMethod.ReflectedType.ToString & vbCrLf & StMe.GetMethod.Name
        Finally
            ' Errors are shown here rather than returned, because this function has no message
            ' parameter.
            If lc_Msg <> "" Then MessageBox.Show(lc_Msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

ExitPath:
    End Function

    '--------------------------------------------------------------------------------
    '   機能：対象データをスプレッドに表示する
    ' 引数：PO_ErrMsg : エラーの場合のエラーメッセージを返す
    ' 戻値：0:成功　0以外:エラーとエラーメッセージ
    '--------------------------------------------------------------------------------
    Private Function SetSpdFromList(ByRef PO_ErrMsg As String) As Integer
        SetSpdFromList = -255 'とりあえずシステムエラー
        Dim li_NewRow As Integer

        Try
            PO_ErrMsg = ""

            ' Clears the spread so that each call rebuilds it entirely from dtSeqsk.
            spd1_Main.RowCount = 0

            With m_SpdInfo
                li_NewRow = 0

                For li_Row As Integer = 0 To dtSeqsk.Rows.Count - 1
                    ' Each table row becomes one record in the spread; each Fld entry gives the
                    ' row offset (Dan) and column (Retu) of one field within that record.
                    AddNewRow(m_SpdInfo, spd1_Main, li_NewRow, cellBorderType.None, "*")
                    With .Fld(0)
                        SetCellValue_String(spd1_Main, li_NewRow + .Dan, .Retu, Trim(dtSeqsk.Rows(li_Row).Item("SEQSK_CD")), False)
                        SetCellState_Editable(spd1_Main, li_NewRow + .Dan, .Retu, False)
                    End With
                    With .Fld(1)
                        SetCellValue_String(spd1_Main, li_NewRow + .Dan, .Retu, Trim(dtSeqsk.Rows(li_Row).Item("TOKSK_RM")), False)
                        SetCellState_Editable(spd1_Main, li_NewRow + .Dan, .Retu, False)
                    End With
                    With .Fld(2)
                        ' The first record takes the business name from the source slip in
                        ' m_NykMoto rather than from the table.
                        If li_Row = 0 Then
                            SetCellValue_String(spd1_Main, li_NewRow + .Dan, .Retu, m_NykMoto.JIGYOU_RM, False)
                        Else
                            SetCellValue_String(spd1_Main, li_NewRow + .Dan, .Retu, Trim(dtSeqsk.Rows(li_Row).Item("JIGYOU_RM")), False)
                        End If
                        SetCellState_Editable(spd1_Main, li_NewRow + .Dan, .Retu, False)
                    End With
                    With .Fld(3)
                        SetCellValue_Decimal(spd1_Main, li_NewRow + .Dan, .Retu, CDec(dtSeqsk.Rows(li_Row).Item("SEIQ_KIN")), False)
                        SetCellState_Editable(spd1_Main, li_NewRow + .Dan, .Retu, False)
                    End With
                    With .Fld(4)
                        SetCellValue_Decimal(spd1_Main, li_NewRow + .Dan, .Retu, CDec(dtSeqsk.Rows(li_Row).Item("FURIKAE_KIN")), False)
                        ' The transfer amount is editable only where the row's code differs from
                        ' lblTokskCd, so a row that matches the displayed customer code stays
                        ' read-only.
                        SetCellState_Editable(spd1_Main, li_NewRow + .Dan, .Retu, Trim(dtSeqsk.Rows(li_Row).Item("SEQSK_CD")) <> lblTokskCd.Text)
                    End With
                    With .Fld(5)
                        SetCellValue_String(spd1_Main, li_NewRow + .Dan, .Retu, Trim(dtSeqsk.Rows(li_Row).Item("DENKU_RM")), False)
                        SetCellState_Editable(spd1_Main, li_NewRow + .Dan, .Retu, False)
                    End With
                    li_NewRow += 1
                Next
                ' Highlights every column of row 0, which holds the first record.
                spd1_Main.Cells(0, 0, 0, spd1_Main.ColumnCount - 1).BackColor = gcolorLightBlue

                '先頭の入力可能セルにカーソル移動
                If spd1_Main.RowCount > 0 Then
                    With EntrySpread
                        Dim li_FrozenRowCnt As Integer = 0
                        Dim li_FrozenColCnt As Integer = 0
                        With .ActiveSheet
                            ' The cursor first lands on the top-left cell outside the frozen area;
                            ' only positive frozen counts shift it.
                            If .FrozenRowCount > 0 Then li_FrozenRowCnt = .FrozenRowCount
                            If .FrozenColumnCount > 0 Then li_FrozenColCnt = .FrozenColumnCount
                            .SetActiveCell(li_FrozenRowCnt, li_FrozenColCnt)
                        End With
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End With

                    With EntrySpread
                        ' Then searches forward from 0,0 for the first editable cell, stores it in
                        ' m_curRow and m_curCol, and opens the editor there.
                        SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    End With
                    ShowEditor(m_curRow, m_curCol, False, False)
                End If
            End With

            SetSpdFromList = 0
        Catch ex As Exception
            Dim StMe As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMe.GetMethod.ReflectedType.ToString & vbCrLf & StMe.GetMethod.Name
        End Try

    End Function

    '--------------------------------------------------------------------------------
    '   機能：合計行の再計算と表示
    ' 戻値：0:成功　0以外:エラー
    '--------------------------------------------------------------------------------
    Private Function RefreshTotal() As Integer
        RefreshTotal = -255
        Dim lc_Msg As String = ""

        Try
            Dim dc_Kin As Decimal = 0
            Dim dc_TotalSeqsk As Decimal = 0
            Dim dc_TotalFuriKin As Decimal = 0
            ' A label that does not parse leaves dc_Kin at 0 instead of raising an error.
            Decimal.TryParse(lblKin.Text, dc_Kin)
            ' Reads the billed amount of the first table row; if the table is empty this raises,
            ' and Finally shows the error.
            Dim dc_SeiqKin As Decimal = CDec(dtSeqsk.Rows(0).Item("SEIQ_KIN"))
            With m_SpdInfo
                ' Visits the first spread row of each record by stepping DanSuu rows at a time;
                ' for example, 6 rows with a DanSuu of 2 gives rows 0, 2 and 4.
                For li_Row As Integer = 0 To spd1_Main.RowCount - 1 - .DanSuu + 1 Step .DanSuu
                    Dim strOrgSeqskCd As String = ""
                    With .Fld(0)
                        strOrgSeqskCd = GetCellValue_String(spd1_Main, li_Row + .Dan, .Retu)
                    End With
                    With .Fld(3)
                        ' The billed amount of every record is added to the billing total.
                        dc_TotalSeqsk += GetCellValue_Decimal(spd1_Main, li_Row + .Dan, .Retu)
                    End With
                    ' Rows whose code matches lblTokskCd are left out of the transfer total.
                    If strOrgSeqskCd.Trim <> lblTokskCd.Text.Trim Then
                        With .Fld(4)
                            dc_TotalFuriKin += GetCellValue_Decimal(spd1_Main, li_Row + .Dan, .Retu)
                        End With
                    End If
                Next

                '合計行の転記
                lblTotalSeiqKin.Text = dc_TotalSeqsk.ToString("#,##0")
                lblTotalFurikaeKin.Text = dc_TotalFuriKin.ToString("#,##0")
                lblTotalMotoSeiqKin.Text = dc_SeiqKin.ToString("#,##0")
                ' Remaining deposit = deposit - transfers - the first row's billed amount; for
                ' example, 100,000 - 30,000 - 50,000 leaves 20,000, and a shortfall is shown with
                ' a minus sign.
                lblTotalFuriZanKin.Text = (dc_Kin - dc_TotalFuriKin - dc_SeiqKin).ToString("#,##0")

                '振替元のデータテーブル更新
                Dim drs() As DataRow = dtSeqsk.Select("SEQSK_CD = '" & m_Joken.SeqskCd_Moto & "'")
                ' Stores the negated transfer total, so 30,000 of transfers becomes -30,000, and
                ' copies it into the transfer cell of the first record.
                drs(0).Item("FURIKAE_KIN") = -dc_TotalFuriKin
                With .Fld(4)
                    SetCellValue_Decimal(spd1_Main, 0 + .Dan, .Retu, CDec(drs(0).Item("FURIKAE_KIN")), False)
                End With
            End With

            RefreshTotal = 0
        Catch ex As Exception
            Dim StMe As StackFrame = New StackTrace().GetFrame(0)
            lc_Msg = ex.Message & vbCrLf & vbCrLf & StMe.GetMethod.ReflectedType.ToString & vbCrLf & StMe.GetMethod.Name
        Finally
            If lc_Msg <> "" Then
                MessageBox.Show(lc_Msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
ExitPath:
    End Function

    '--------------------------------------------------------------------------------
    '   機能：更新ボタンクリック時処理（メイン処理実行部パート１）
    '--------------------------------------------------------------------------------
    Private Sub SubDataSave()
        Dim lc_Msg As String = ""             'A:処理中に不具合が発生した場合のエラーメッセージ
        Dim lc_UsrMsg As String = ""          'A［確認メッセージ表示有りの場合］:「この内容で登録しますか？」手前までに表示する情報メッセージ
        Dim lcfrc_FocusCtl As Control = Nothing 'A:エラーが発生した場合にフォーカス設定したいコントロール
        Dim li_FocusRow As Integer = -1       'A:エラーが発生した場合にフォーカス設定したいスプレッドの行番号
        Dim li_FocusCol As Integer = -1       'A:エラーが発生した場合にフォーカス設定したいスプレッドの列番号
        Dim lb_StartBGW As Boolean = False    'A:更新処理を別スレッドで起動したかを示す値

        Try
            ' Commits any value still held in the cell editor before the spread is read.
            CellUpdateFromEditor(btnF5)

            ' Disables the form for the duration of the save.
            Me.Enabled = False

            FK01_WriteOpeLog("更新", "振替元入金No: " & txtDenNo.Text _
                                     & ", 請求締切日: " & BillingDateEditor.Text.Trim)

            '入力された振替金額をデータテーブルに反映
            For li_Row As Integer = 0 To (spd1_Main.RowCount - m_SpdInfo.DanSuu) Step m_SpdInfo.DanSuu
                Dim lc_OrgSeqskCd As String
                Dim drs() As DataRow
                With m_SpdInfo.Fld(0)
                    lc_OrgSeqskCd = GetCellValue_String(spd1_Main, li_Row + .Dan, .Retu)
                End With
                drs = dtSeqsk.Select("SEQSK_CD = '" & lc_OrgSeqskCd & "'")
                If drs.Length > 0 Then
                    With m_SpdInfo.Fld(4)
                        drs(0).Item("FURIKAE_KIN") = GetCellValue_Decimal(spd1_Main, li_Row + .Dan, .Retu)
                    End With
                End If
            Next

            ' Checks against lblTotalFurikaeKin as RefreshTotal last computed it; Exit Sub still
            ' passes through Finally, which reports lc_Msg and the focus target.
            If CheckFurikaeExceedsDeposit(lcfrc_FocusCtl, li_FocusRow, li_FocusCol, lc_Msg) <> 0 Then
                'エラー伝票有りの場合は処理を終了する
                Exit Sub
            End If

            '更新内容一覧作成
            If MakeNyuknList(lc_Msg) <> 0 Then
                Exit Sub
            End If

            '更新前に確認メッセージを出す場合の処理
            If lc_UsrMsg <> "" Then
                If MessageBox.Show(lc_UsrMsg & "この内容で登録しますか？", "入金振替処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            'BackgroundWorkerの起動要否
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataSave
                ' The server's time is recorded in m_BgKousin before the background save starts.
                .MntYmd = gcnnMain.GetSvrTime(False)

                'BackgroundWorkerの起動
                bgwKousin.RunWorkerAsync()
                ' Once the worker has started, Finally skips the error after-processing.
                lb_StartBGW = True
            End With

        Catch ex As Exception
            Dim StMe As StackFrame = New StackTrace().GetFrame(0)
            lc_Msg = ex.Message & vbCrLf & vbCrLf & StMe.GetMethod.ReflectedType.ToString & vbCrLf & StMe.GetMethod.Name
        Finally
            ' Any path that did not start the worker, such as a failed check or an exception, goes
            ' through SubAfterKousinBtn with an error result, the message and the focus target.
            If lb_StartBGW = False Then
                '更新後処理（エラー用処理）
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataSave
                    .Result = bgKousinResult.Err
                    .ErrMsg = lc_Msg
                    .FocusRow = li_FocusRow
                    .FocusCol = li_FocusCol
                    .FocusCtl = lcfrc_FocusCtl
                    SubAfterKousinBtn()
                End With
            End If
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '   機能：振替額チェック（振替額が入金額を超えていないか）
    ' 引数：PO_FocusCtl : エラーの場合にフォーカスを設定するコントロールを返す
    '       PO_ErrRow   : エラーの場合のスプレッドの行番号を返す
    '       PO_ErrCol   : エラーの場合のスプレッドの列番号を返す
    '       PO_ErrMsg   : エラーの場合のエラーメッセージを返す
    ' 戻値：0:正常 0以外:エラー
    '--------------------------------------------------------------------------------
    Private Function CheckFurikaeExceedsDeposit(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        CheckFurikaeExceedsDeposit = -255 'とりあえずシステムエラー

        Try
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            '入金残額（金額－振替金額）がマイナス（超過）の場合はエラー
            If CDec(lblKin.Text) < CDec(lblTotalFurikaeKin.Text) Then
                With m_SpdInfo.Fld(4)
                    ' Points the focus at the transfer cell of the first record.
                    PO_ErrRow = 0 + .Dan
                    PO_ErrCol = .Retu
                End With
                PO_ErrMsg = "振替額が入金額を超えています"
                GoTo ExitPath
            End If

            CheckFurikaeExceedsDeposit = 0
        Catch ex As Exception
            Dim StMe As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StMe.GetMethod.ReflectedType.ToString & vbCrLf & StMe.GetMethod.Name
        End Try
ExitPath:
    End Function

#End Region
End Class
