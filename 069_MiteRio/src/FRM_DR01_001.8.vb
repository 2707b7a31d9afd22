' Holds display and comparison helpers for the estimate update history form. One routine compares
' two history slips field by field, header first and then each line, and returns a status code.
' Two routines write values into labels: numbers are formatted according to which label receives
' them, and a tax processing flag is turned into text. The last routine converts a list of
' estimate records into the row and column layout that FK05 expects, opens FK05's reference grid,
' and passes back the chosen row index. The label routines read form state: the history list, the
' current history position and the currency list.
Option Strict On
Option Explicit On
Option Infer Off

Partial Public Class FRM_DR01_001
    Inherits FRM_COM01_001

    '==========================================================
    '確定履歴伝票データ比較判定（ロジック部 より）
    '==========================================================
    Private Function CompareDataList(ByRef PI_OneHd1 As typHd,
                                     ByRef PI_OneHd2 As typHd,
                                     ByRef PO_ErrMsg As String) As Integer
        Const sFUNCTION_NAME As String = "CompareDataList"
        ' The result starts at 50, so every early jump to JUMP_EXIT on a mismatch returns 50. For
        ' example, two slips that differ only in DEN_YMD return 50, and the remaining fields are
        ' never read.
        Dim nRtn As Integer = 50
        Dim nCnt As Integer

        Try
            ' The message is cleared at the start, so on a match or a mismatch the caller gets an
            ' empty message. Only the exception handler fills it.
            PO_ErrMsg = ""

            'Header-----------------------------------------
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then GoTo JUMP_EXIT
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.TIKU_NM <> PI_OneHd2.TIKU_NM Then GoTo JUMP_EXIT
            If PI_OneHd1.TOKSK_CD <> PI_OneHd2.TOKSK_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.TOKSK_NM1 <> PI_OneHd2.TOKSK_NM1 Then GoTo JUMP_EXIT
            If PI_OneHd1.TOKSK_NM2 <> PI_OneHd2.TOKSK_NM2 Then GoTo JUMP_EXIT
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then GoTo JUMP_EXIT
            If PI_OneHd1.TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then GoTo JUMP_EXIT

            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then GoTo JUMP_EXIT
            If PI_OneHd1.NOUNYU_CD <> PI_OneHd2.NOUNYU_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.NOUNYU_NM1 <> PI_OneHd2.NOUNYU_NM1 Then GoTo JUMP_EXIT
            If PI_OneHd1.NOUNYU_NM2 <> PI_OneHd2.NOUNYU_NM2 Then GoTo JUMP_EXIT

            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then GoTo JUMP_EXIT
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then GoTo JUMP_EXIT
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then GoTo JUMP_EXIT
            If PI_OneHd1.ADR3 <> PI_OneHd2.ADR3 Then GoTo JUMP_EXIT
            If PI_OneHd1.ADR4 <> PI_OneHd2.ADR4 Then GoTo JUMP_EXIT
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then GoTo JUMP_EXIT
            If PI_OneHd1.FAXNO <> PI_OneHd2.FAXNO Then GoTo JUMP_EXIT

            If PI_OneHd1.NOUNYU_GOTANTOU <> PI_OneHd2.NOUNYU_GOTANTOU Then GoTo JUMP_EXIT
            If PI_OneHd1.MIT_STATE <> PI_OneHd2.MIT_STATE Then GoTo JUMP_EXIT
            If PI_OneHd1.JYU_KAKUDO <> PI_OneHd2.JYU_KAKUDO Then GoTo JUMP_EXIT
            If PI_OneHd1.JYU_RELAY_FL <> PI_OneHd2.JYU_RELAY_FL Then GoTo JUMP_EXIT
            If PI_OneHd1.NOUNYUKIGEN_CD <> PI_OneHd2.NOUNYUKIGEN_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.NOUNYUKIGEN_NM <> PI_OneHd2.NOUNYUKIGEN_NM Then GoTo JUMP_EXIT

            If PI_OneHd1.NOUNYUBASYO_CD <> PI_OneHd2.NOUNYUBASYO_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.NOUNYUBASYO_NM <> PI_OneHd2.NOUNYUBASYO_NM Then GoTo JUMP_EXIT
            If PI_OneHd1.TORIHIKI_CD <> PI_OneHd2.TORIHIKI_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.TORIHIKI_NM <> PI_OneHd2.TORIHIKI_NM Then GoTo JUMP_EXIT
            If PI_OneHd1.YUKOKIGEN_CD <> PI_OneHd2.YUKOKIGEN_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.YUKOKIGEN_NM <> PI_OneHd2.YUKOKIGEN_NM Then GoTo JUMP_EXIT

            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then GoTo JUMP_EXIT
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then GoTo JUMP_EXIT

            If PI_OneHd1.TUKA_CD <> PI_OneHd2.TUKA_CD Then GoTo JUMP_EXIT
            If PI_OneHd1.RATE <> PI_OneHd2.RATE Then GoTo JUMP_EXIT
            If PI_OneHd1.SHIP_VIA <> PI_OneHd2.SHIP_VIA Then GoTo JUMP_EXIT
            If PI_OneHd1.VESSEL_NAME_TITLE <> PI_OneHd2.VESSEL_NAME_TITLE Then GoTo JUMP_EXIT
            If PI_OneHd1.VESSEL_NAME <> PI_OneHd2.VESSEL_NAME Then GoTo JUMP_EXIT

            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then GoTo JUMP_EXIT
            ' The total and margin fields are compared too, so a difference in these figures alone
            ' is enough to count as a change.
            If PI_OneHd1.ArariGak <> PI_OneHd2.ArariGak Then GoTo JUMP_EXIT
            If PI_OneHd1.ArariRit <> PI_OneHd2.ArariRit Then GoTo JUMP_EXIT
            If PI_OneHd1.KIN_Sum <> PI_OneHd2.KIN_Sum Then GoTo JUMP_EXIT
            If PI_OneHd1.ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then GoTo JUMP_EXIT
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then GoTo JUMP_EXIT
            If PI_OneHd1.Gaika_Sum <> PI_OneHd2.Gaika_Sum Then GoTo JUMP_EXIT

            'Body-------------------------------------------
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then GoTo JUMP_EXIT
            ' The count check above keeps index nCnt in range for both Bd lists. Lines are matched
            ' by position, not by LINE_NO, so the same lines in a different order count as a
            ' mismatch. If both lists are empty, the loop body never runs and the slips count as
            ' equal.
            For nCnt = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(nCnt).LINE_NO <> PI_OneHd2.Bd(nCnt).LINE_NO Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).LOSS_FL <> PI_OneHd2.Bd(nCnt).LOSS_FL Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).DENKU_CD <> PI_OneHd2.Bd(nCnt).DENKU_CD Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).JYU_SUMI_FL <> PI_OneHd2.Bd(nCnt).JYU_SUMI_FL Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).HIN_CD <> PI_OneHd2.Bd(nCnt).HIN_CD Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).HIN_NM1 <> PI_OneHd2.Bd(nCnt).HIN_NM1 Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).KIKAKU <> PI_OneHd2.Bd(nCnt).KIKAKU Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).G_TANKA_FL <> PI_OneHd2.Bd(nCnt).G_TANKA_FL Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).TANKA_FL <> PI_OneHd2.Bd(nCnt).TANKA_FL Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).IRI_SUR <> PI_OneHd2.Bd(nCnt).IRI_SUR Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).CASE_SUR <> PI_OneHd2.Bd(nCnt).CASE_SUR Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).JUR_TANI_NM <> PI_OneHd2.Bd(nCnt).JUR_TANI_NM Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).SUR <> PI_OneHd2.Bd(nCnt).SUR Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).HIN_SYU_CD <> PI_OneHd2.Bd(nCnt).HIN_SYU_CD Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).TANI_NM <> PI_OneHd2.Bd(nCnt).TANI_NM Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).GENTANKA <> PI_OneHd2.Bd(nCnt).GENTANKA Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).TANKA <> PI_OneHd2.Bd(nCnt).TANKA Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).GEN_ZEIOFF <> PI_OneHd2.Bd(nCnt).GEN_ZEIOFF Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).GAI_TANKA <> PI_OneHd2.Bd(nCnt).GAI_TANKA Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).GAI_KIN <> PI_OneHd2.Bd(nCnt).GAI_KIN Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).KIN <> PI_OneHd2.Bd(nCnt).KIN Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).SOUKO_CD <> PI_OneHd2.Bd(nCnt).SOUKO_CD Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).SIRSK_CD <> PI_OneHd2.Bd(nCnt).SIRSK_CD Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).BIKOU <> PI_OneHd2.Bd(nCnt).BIKOU Then GoTo JUMP_EXIT

                If PI_OneHd1.Bd(nCnt).BIKOU2 <> PI_OneHd2.Bd(nCnt).BIKOU2 Then GoTo JUMP_EXIT

                If PI_OneHd1.Bd(nCnt).KAZEI_CD <> PI_OneHd2.Bd(nCnt).KAZEI_CD Then GoTo JUMP_EXIT
                If PI_OneHd1.Bd(nCnt).CHECK_MK <> PI_OneHd2.Bd(nCnt).CHECK_MK Then GoTo JUMP_EXIT
            Next

            ' This line runs only when every header field and every field of every line is equal.
            nRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace taken here is this method, so the message ends with its
            ' declaring type and its method name.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                      & st.GetMethod.ReflectedType.ToString & vbNewLine _
                      & st.GetMethod.Name
            ' -255 marks a failure, which is distinct from 0 (equal) and 50 (different).
            nRtn = -255
        End Try

' The label is outside the Try block, so a GoTo from a mismatch skips nRtn = 0 and returns the
' starting value of 50.
JUMP_EXIT:

        Return nRtn

    End Function

    '==========================================================
    '数値ラベル設定（ロジック部 より）
    '==========================================================
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' The index stays -1 unless the label is the foreign-currency total label.
        Dim nTukaIdx As Integer = -1

        ' If no label is passed, nothing is changed.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label

            ' AndAlso lets CDec run only on numeric input. Negative numbers are shown in red;
            ' zero, positive and non-numeric values are shown in black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' The text is cleared first, so a non-numeric value such as Nothing or plain text
            ' leaves the label blank.
            .Text = ""
            If IsNumeric(PI_Value) = True Then
                ' The format is chosen by comparing the passed label's Name with specific label
                ' controls on the form.
                Select Case PI_Label.Name
                    Case lblArariRitu.Name
                        ' CInt rounds to the nearest whole number, with halves going to the even
                        ' number. For example, 12.5 gives "12%" and 13.5 gives "14%".
                        .Text = CStr(CInt(PI_Value)) & "%"

                    Case lblRate.Name
                        ' The rate always shows four decimals. For example, 1.5 becomes "1.5000".
                        .Text = Format(CDec(PI_Value), "#0.0000")

                    Case lblGokeiGaika.Name
                        ' The currency comes from the history record at the current position, and
                        ' its KIN_KETA sets how many decimal places to show. For example, with
                        ' KIN_KETA = 2 the format is "#,##0.00", so 1234.5 is shown as "1,234.50".
                        nTukaIdx = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, m_Rireki(m_nRirekiPos).TUKA_CD)
                        If m_TukaLst(nTukaIdx).KIN_KETA = 0 Then
                            .Text = Format(CDec(PI_Value), "#,##0")
                        Else
                            .Text = Format(CDec(PI_Value), "#,##0." & New String(CChar("0"), m_TukaLst(nTukaIdx).KIN_KETA))
                        End If

                    Case Else
                        ' All other numeric labels get thousands separators and no decimals. For
                        ' example, 1234 becomes "1,234".
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If

        End With

    End Sub

    '==========================================================
    '税区分ラベル設定（ロジック部 より複製）
    '==========================================================
    Private Sub SetZeiKbnText(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)

        Dim sRtn As String = ""
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                sRtn &= "請求時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                sRtn &= "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                sRtn &= "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                sRtn &= "明細毎－外税"
            ' Any flag value not listed above, including values outside the enumeration, gets the
            ' last text.
            Case Else
                sRtn &= "不課税"
        End Select

        ' The text is written straight to lblZeiKbn and is not returned, so callers get the result
        ' only through the label.
        lblZeiKbn.Text = sRtn

    End Sub

    '=========================================================================
    '機能：見積一覧を見積更新履歴照会の見積No指定画面で使用する形式で参照表示する
    '引数：PI_DataLst     : 一覧データ（FK03_MitiのDataLstと同じ要素）
    '　　　PO_SelIdx      : 選択された行
    '戻値：0    : 成功
    '　　　-255 : 未選択またはシステムエラー
    '=========================================================================
    Private Function ShowSansyoForMitNo(ByVal PI_DataLst As List(Of FK03Mit.gtypFK03Mit),
                                        ByRef PO_SelIdx As Integer) As Integer

        Const sFUNCTION_NAME As String = "ShowSansyoForMitNo"
        ' The result defaults to -255. A non-zero FK05 result and an exception therefore both
        ' return -255; only the success path sets 0.
        Dim nRtn As Integer = -255
        Dim sMsg As String = ""
        Dim uSSty As FK05.gtypFK05ColStyles = Nothing
        Dim lstData As New List(Of FK05.gtypFK05Data)
        Dim uData As FK05.gtypFK05Data = Nothing

        Try

            ' The index is reset to 0 before the grid opens, and is then passed by reference into
            ' FK05.ShowSansyo.
            PO_SelIdx = 0

            'SpreadのスタイルはFK05で設定する
            uSSty.Initialize()

            'Spread表示を設定-------------------------------------------------------------------------
            uSSty.FrozenColCnt = 4

            ' Column 0 carries the estimate data number for each row, but its width of 0 keeps it
            ' from taking up screen space.
            With uSSty.Col_0     '見積データNo
                .Title = "見積データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With uSSty.Col_1     '削除
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            With uSSty.Col_2     '見積No
                .Title = "見積No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With uSSty.Col_3     '見積日
                .Title = "見積日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With uSSty.Col_4     '状況
                .Title = "状況"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            With uSSty.Col_5     '件名
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With

            With uSSty.Col_6     '得意先名１
                .Title = "得意先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With uSSty.Col_7     '納入先名１
                .Title = "納入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With uSSty.Col_8     '担当者略名
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            '照会するデータをFK05の型にあわせて格納する
            With lstData
                ' The list is emptied so it holds exactly one row for each PI_DataLst entry.
                .Clear()

                Dim nIdx As Integer
                For nIdx = 0 To PI_DataLst.Count - 1

                    ' uData is initialized while it holds Nothing, so it is a value type: Add
                    ' stores a copy of it. Resetting it on each pass keeps values, such as an
                    ' unmatched Fld_4, from carrying over from the previous row.
                    uData.Initialize()

                    uData.Fld_0 = CStr(PI_DataLst(nIdx).MDATA_NO)
                    ' Deleted log entries are marked with a filled square and all other entries
                    ' with a hollow one.
                    If PI_DataLst(nIdx).LOG_FL = FKDef.genmLogKbn.Delete Then
                        uData.Fld_1 = "■"
                    Else
                        uData.Fld_1 = "□"
                    End If

                    uData.Fld_2 = PI_DataLst(nIdx).MIT_NO
                    uData.Fld_3 = PI_DataLst(nIdx).DEN_YMD
                    ' Only an 8-character date is reformatted with slashes. Values of any other
                    ' length are shown as they are.
                    If uData.Fld_3.Length = 8 Then
                        uData.Fld_3 = Com06.ToYMDFormat(uData.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    ' A state that is not one of the three listed leaves Fld_4 at its value after
                    ' Initialize.
                    Select Case PI_DataLst(nIdx).MIT_STATE
                        Case FKDef.genmMitState.Mitumori
                            uData.Fld_4 = "見積"
                        Case FKDef.genmMitState.Sittyu
                            uData.Fld_4 = "失注"
                        Case FKDef.genmMitState.KariMitumori
                            uData.Fld_4 = "仮見積"
                    End Select

                    uData.Fld_5 = PI_DataLst(nIdx).KENMEI
                    uData.Fld_6 = PI_DataLst(nIdx).TOKSK_NM1
                    uData.Fld_7 = PI_DataLst(nIdx).NOUNYU_NM1
                    uData.Fld_8 = PI_DataLst(nIdx).TAN_RM

                    .Add(uData)
                Next
            End With

            ' The rows are in the same order as PI_DataLst, so a row position in the grid is also
            ' a position in the input list.
            If FK05.ShowSansyo(Me, "見積No", uSSty, lstData, PO_SelIdx) <> 0 Then
                Exit Try
            End If
            nRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine _
                 & st.GetMethod.ReflectedType.ToString & vbNewLine _
                 & st.GetMethod.Name
        Finally
            ' A message box appears only when an exception has set sMsg. A non-zero result from
            ' FK05 returns -255 without any message.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "見積更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn

    End Function

End Class
