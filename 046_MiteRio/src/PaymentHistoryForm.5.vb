' Loads and compares payment slips and shows one step of a slip's update history on this form.
' Read_D82_SHA_BD fills a header's body list from D82_SHA_BD through SetToStructBd, and expects
' the header to be prepared by SetToStructHd first, which resets the total and creates the list.
' CompareDataList checks two filled headers field by field, matching body rows by position.
' RefreshRireki shows the history entry at m_nRirekiPos in m_Rireki on the labels and spread,
' using SetNumericLabelText for amounts. ShowSansyoForDenNo opens an FK05 lookup over slip rows
' and returns the picked index. Most functions return 0 on success and -255 on an exception, with
' the exception message and method name placed in the error text.
Option Explicit On

Partial Public Class PaymentHistoryForm
    Inherits FRM_COM01_001

    '自分(スプレッドのシート)が参照する集約所情報

    '*** 履歴 ***
    '-----------

    '最初へ、最後へ、前へ、次へボタン用

    ''' <summary>
    ''' 支払データグローバルをセット（データNo）
    ''' </summary>
    ''' <param name="P_OneHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_D82_SHA_BD(ByRef P_OneHd As PaymentHeader,
                                      ByRef PO_ErrMsg As String) As Integer
        ' Starts as the failure code, so every Exit Try before the end returns -255 unless a
        ' branch sets something else.
        Dim iRet As Integer = -255
        Dim iRtn As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder

        '自分のシート(=自分の仕入先に該当する)データを返す
        Dim dtsData As DataSet = Nothing
        Dim intMeisaiCount As Integer

        Dim oneBd As New PaymentBody

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SB.*, ")
            ' Each joined master table is a LEFT JOIN wrapped in ISNULL. A body row with no
            ' matching master still comes back, and its name columns arrive as '' or 0 rather than
            ' DBNull. The String casts in SetToStructBd would throw on DBNull.
            strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" ISNULL(ZK.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            strSQL.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
            strSQL.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D82_SHA_BD AS SB ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ")
            ' Single quotes in the company code are doubled so the literal stays closed inside the
            ' SQL text. The same is done for each string value concatenated below.
            strSQL.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZK ON ")
            strSQL.AppendLine("  (SB.KAZEI_CD = ZK.KAZEI) ")
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            strSQL.AppendLine("   KZ.KOZA_CD = SB.KOZA_CD AND ")
            strSQL.AppendLine("   KZ.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("   TK.TOKSK_CD = SB.TOKSK_CD AND ")
            strSQL.AppendLine("   TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine("WHERE ")
            ' DATA_NO is concatenated as a bare number with no quotes.
            strSQL.AppendLine(" SB.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            strSQL.AppendLine(" SB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            strSQL.AppendLine("ORDER BY ")
            ' Ordering by LINE_NO fixes the order of the Bd list. CompareDataList pairs rows by
            ' index, so both lists need the same order.
            strSQL.AppendLine(" SB.LINE_NO ")

            dtsData = New DataSet

            iRtn = gcnnMain.ExecuteAdapter(strSQL.ToString(), dtsData, "")

            If iRtn <> Com01Def.Com01Err.Ok Then
                ' Inv is reported to the caller as 15 with no message. Other non-Ok results keep
                ' -255 and the read-failure text.
                If iRtn = Com01Def.Com01Err.Inv Then
                    iRet = 15
                    Exit Try
                End If

                PO_ErrMsg = "支払データボディの読み込みに失敗しました。"
                Exit Try
            End If

            'データ数分のループ
            intMeisaiCount = dtsData.Tables(0).Rows.Count
            ' With zero rows the loop does not run: Bd stays as it was, GokeiKin gets nothing
            ' added, and the function still returns 0.
            For intCnt As Integer = 0 To intMeisaiCount - 1
                SetToStructBd(dtsData.Tables(0).Rows(intCnt), oneBd)
                P_OneHd.GokeiKin += oneBd.KIN
                P_OneHd.Bd.Add(oneBd)
            Next

            iRet = 0    'エラーなし

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with this class and
            ' method name.
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod().Name
        Finally
            ' Disposal errors are swallowed here so they cannot replace the result already chosen
            ' in the Try block.
            Try
                If Not dtsData Is Nothing Then
                    dtsData.Dispose()
                    dtsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Copies one header row into PO_Struct. Strings are trimmed, and the flag columns are cast to
    ''' their enums or Integers. MNT_YMD becomes text in the fixed "yyyy/MM/dd HH:mm:ss" pattern
    ''' with invariant culture, so the output does not depend on the PC's regional settings. A
    ''' DBNull in any column makes its cast throw, and the exception goes to the caller.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As PaymentHeader)

        PO_Struct.KAISYA_CD = CType(PI_dr.Item("KAISYA_CD"), String).Trim
        PO_Struct.DATA_NO = CType(PI_dr.Item("DATA_NO"), Integer)
        PO_Struct.DEN_NO = CType(PI_dr.Item("DEN_NO"), Integer)
        PO_Struct.SETL_YMD = CType(PI_dr.Item("SETL_YMD"), String).Trim
        PO_Struct.MON_SIMYMD = CType(PI_dr.Item("MON_SIMYMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr.Item("DEN_YMD"), String).Trim
        PO_Struct.SIRSK_CD = CType(PI_dr.Item("SIRSK_CD"), String).Trim
        PO_Struct.TAN_CD = CType(PI_dr.Item("TAN_CD"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr.Item("TAN_RM"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr.Item("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr.Item("JIGYOU_CD"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr.Item("JIGYOU_RM"), String).Trim
        PO_Struct.SIME_YMD = CType(PI_dr.Item("SIME_YMD"), String).Trim
        PO_Struct.SHADEN_SYU_FL = CType(PI_dr.Item("SHADEN_SYU_FL"), genmNyuShaDenSyuFl)
        PO_Struct.TEKI_CD = CType(PI_dr.Item("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr.Item("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr.Item("TEKI_NM2"), String).Trim
        PO_Struct.TUKA_CD = CType(PI_dr.Item("TUKA_CD"), String).Trim
        PO_Struct.RATE = CType(PI_dr.Item("RATE"), Decimal)
        PO_Struct.FILE_PATH = CType(PI_dr.Item("FILE_PATH"), String).Trim
        PO_Struct.FB_FL = CType(PI_dr.Item("FB_FL"), Integer)
        PO_Struct.DENH_FL = CType(PI_dr.Item("DENH_FL"), Integer)
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), genmTensoFl)
        PO_Struct.SIH_FL = CType(PI_dr.Item("SIH_FL"), Integer)
        PO_Struct.LOG_FL = CType(PI_dr.Item("LOG_FL"), genmLogKbn)
        PO_Struct.MNT_PG_ID = CType(PI_dr.Item("MNT_PG_ID"), String).Trim
        PO_Struct.MNT_PC_NM = CType(PI_dr.Item("MNT_PC_NM"), String).Trim
        PO_Struct.MNT_YMD = CType(PI_dr.Item("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim
        PO_Struct.INPMAN_RM = CType(PI_dr.Item("INPMAN_RM"), String).Trim
        PO_Struct.CNTER = CType(PI_dr.Item("CNTER"), Integer)

        ' Resets the total and gives the header an empty body list, ready for Read_D82_SHA_BD to
        ' fill.
        PO_Struct.GokeiKin = 0
        PO_Struct.Bd = New List(Of PaymentBody)
        PO_Struct.Bd.Clear()

    End Sub

    ''' <summary>
    ''' Copies one body row into PO_Struct, trimming the string columns. BIKOU is the one string not
    ''' trimmed, so CompareDataList compares it with surrounding spaces kept.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As PaymentBody)

        PO_Struct.LINE_NO = CType(PI_dr.Item("LINE_NO"), Integer)
        PO_Struct.DENKU_CD = CType(PI_dr.Item("DENKU_CD"), String).Trim
        PO_Struct.DENKU_RM = CType(PI_dr.Item("DENKU_RM"), String).Trim
        PO_Struct.KAZEI_CD = CType(PI_dr.Item("KAZEI_CD"), String).Trim
        PO_Struct.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim
        PO_Struct.KOZA_CD = CType(PI_dr.Item("KOZA_CD"), String).Trim
        PO_Struct.KOZA_NM = CType(PI_dr.Item("KOZA_NM"), String).Trim
        PO_Struct.KOZA_SYU = CType(PI_dr.Item("KOZA_SYU"), genmKozaSyu)
        PO_Struct.TEG_NO = CType(PI_dr.Item("TEG_NO"), String).Trim
        PO_Struct.FUR_YMD = CType(PI_dr.Item("FUR_YMD"), String).Trim
        PO_Struct.TEG_YMD = CType(PI_dr.Item("TEG_YMD"), String).Trim
        PO_Struct.KIN = CType(PI_dr.Item("KIN"), Decimal)
        PO_Struct.MIHA_KIN = CType(PI_dr.Item("MIHA_KIN"), Decimal)
        PO_Struct.BIKOU = CType(PI_dr.Item("BIKOU"), String)
        PO_Struct.TOKSK_CD = CType(PI_dr.Item("TOKSK_CD"), String).Trim
        PO_Struct.TOKSK_RM = CType(PI_dr.Item("TOKSK_RM"), String).Trim
        PO_Struct.CHECK_MK = CType(PI_dr.Item("CHECK_MK"), Integer)

    End Sub

    ''' <summary>
    ''' DBの値とスプレッド(とその背後にあるデータリスト)を比較
    ''' </summary>
    ''' <param name="PI_OneHd1"></param>
    ''' <param name="PI_OneHd2"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function CompareDataList(ByRef PI_OneHd1 As PaymentHeader,
                                     ByRef PI_OneHd2 As PaymentHeader,
                                     ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = 50

        Try
            PO_ErrMsg = ""

            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
            If PI_OneHd1.SIME_YMD <> PI_OneHd2.SIME_YMD Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
            If PI_OneHd1.TUKA_CD <> PI_OneHd2.TUKA_CD Then Exit Try
            If PI_OneHd1.RATE <> PI_OneHd2.RATE Then Exit Try
            If PI_OneHd1.FILE_PATH <> PI_OneHd2.FILE_PATH Then Exit Try
            If PI_OneHd1.FB_FL <> PI_OneHd2.FB_FL Then Exit Try

            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try

            ' The count is checked before the loop, so indexing PI_OneHd2.Bd(i) stays in range.
            ' Rows are then matched by position, not by LINE_NO lookup.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try

            For i As Integer = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(i).LINE_NO <> PI_OneHd2.Bd(i).LINE_NO Then Exit Try
                If PI_OneHd1.Bd(i).DENKU_CD <> PI_OneHd2.Bd(i).DENKU_CD Then Exit Try
                If PI_OneHd1.Bd(i).KAZEI_CD <> PI_OneHd2.Bd(i).KAZEI_CD Then Exit Try
                If PI_OneHd1.Bd(i).KOZA_CD <> PI_OneHd2.Bd(i).KOZA_CD Then Exit Try
                If PI_OneHd1.Bd(i).TEG_NO <> PI_OneHd2.Bd(i).TEG_NO Then Exit Try
                If PI_OneHd1.Bd(i).FUR_YMD <> PI_OneHd2.Bd(i).FUR_YMD Then Exit Try
                If PI_OneHd1.Bd(i).TEG_YMD <> PI_OneHd2.Bd(i).TEG_YMD Then Exit Try
                If PI_OneHd1.Bd(i).KIN <> PI_OneHd2.Bd(i).KIN Then Exit Try
                If PI_OneHd1.Bd(i).MIHA_KIN <> PI_OneHd2.Bd(i).MIHA_KIN Then Exit Try
                If PI_OneHd1.Bd(i).BIKOU <> PI_OneHd2.Bd(i).BIKOU Then Exit Try
                If PI_OneHd1.Bd(i).TOKSK_CD <> PI_OneHd2.Bd(i).TOKSK_CD Then Exit Try
                If PI_OneHd1.Bd(i).CHECK_MK <> PI_OneHd2.Bd(i).CHECK_MK Then Exit Try
            Next

            iRet = 0
        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod().Name
            iRet = -255
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Maps a genmKozaSyu value to its display text: Futu to 普通, Toza to 当座, and any other value to
    ''' an empty string.
    ''' </summary>
    Private Function GetKozaSyuNm(ByVal PI_KozaSyu As genmKozaSyu) As String
        Dim strRet As String

        Select Case PI_KozaSyu
            Case genmKozaSyu.Futu
                strRet = "普通"
            Case genmKozaSyu.Toza
                strRet = "当座"
            Case Else
                strRet = ""
        End Select

        Return strRet
    End Function

    ''' <summary>
    ''' 数値ラベルに値をセット＆色付け
    ''' </summary>
    ''' <param name="PI_Label"></param>
    ''' <param name="PI_Value"></param>
    ''' <remarks></remarks>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label,
                                    ByVal PI_Value As Object)
        If Not PI_Label Is Nothing Then
            With PI_Label
                ' IsNumeric is tested first so the Decimal cast only runs on convertible values.
                ' AndAlso keeps the cast from being evaluated otherwise.
                If IsNumeric(PI_Value) AndAlso CType(PI_Value, Decimal) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If
                .Text = ""
                If IsNumeric(PI_Value) Then
                    ' The rate label is recognised by comparing control names, not by reference.
                    If PI_Label.Name = lblRate.Name Then
                        .Text = Format(CType(PI_Value, Decimal), "#0.0000")
                    Else
                        .Text = Format(CType(PI_Value, Decimal), "#,##0")
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shows the FK05 lookup for slip rows and writes the chosen row's index to PO_SelIdx. Returns
    ''' 0 only when FK05.ShowSansyo returns 0, and -255 otherwise. Errors are shown in a message box
    ''' here, not handed back in a message.
    ''' </summary>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03Sha.PaymentSlipRow),
                                        ByRef PO_SelIdx As Integer) As Integer
        Dim iRet As Integer = -255
        Dim strErrMsg As String = ""
        Dim tColStyles As FK05.gtypFK05ColStyles = Nothing
        Dim tDataLst As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim tDataWk As FK05.gtypFK05Data = Nothing

        Try
            ' PO_SelIdx is reset before it is passed ByRef to ShowSansyo, so a failed lookup
            ' leaves 0 rather than a value from the caller.
            PO_SelIdx = 0

            'PI_DataLstからDataLstへ連想FKコード型データをシフト
            tColStyles.Initialize()
            ' The first four columns stay fixed while the rest scroll. Col_0 is marked visible but
            ' has width 0, so the data number travels with each row without taking up space.
            tColStyles.FrozenColCnt = 4
            With tColStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With
            With tColStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With tColStyles.Col_2
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With tColStyles.Col_3
                .Title = "支払日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With tColStyles.Col_4
                .Title = "仕入先略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With tColStyles.Col_5
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With
            With tColStyles.Col_6
                .Title = "摘要１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With tColStyles.Col_7
                .Title = "摘要２"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With tDataLst
                .Clear()
            End With
            For i As Integer = 0 To PI_DataLst.Count - 1
                ' The single work item is re-initialised for each row so no field from the
                ' previous row carries over.
                tDataWk.Initialize()
                tDataWk.Fld_0 = PI_DataLst.Item(i).DATA_NO
                ' Rows whose LOG_FL is Delete get a filled box in the delete column; all others
                ' get an empty box.
                If PI_DataLst.Item(i).LOG_FL = genmLogKbn.Delete Then
                    tDataWk.Fld_1 = "■"
                Else
                    tDataWk.Fld_1 = "□"
                End If
                tDataWk.Fld_2 = PI_DataLst.Item(i).SlipNo
                tDataWk.Fld_3 = PI_DataLst.Item(i).SlipDate
                ' Only an 8-character value is reformatted with ToYMDFormat to the slash style.
                ' Any other length is shown as given.
                If tDataWk.Fld_3.Length = 8 Then
                    tDataWk.Fld_3 = ToYMDFormat(tDataWk.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                tDataWk.Fld_4 = PI_DataLst.Item(i).SIRSK_RM
                tDataWk.Fld_5 = PI_DataLst.Item(i).TAN_RM
                tDataWk.Fld_6 = PI_DataLst.Item(i).TEKI_NM1
                tDataWk.Fld_7 = PI_DataLst.Item(i).TEKI_NM2
                tDataLst.Add(tDataWk)
            Next
            If FK05.ShowSansyo(Me, _
                               "伝票No", _
                               tColStyles, _
                               tDataLst, _
                               PO_SelIdx) <> 0 Then
                Exit Try
            End If

            iRet = 0
        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod().Name
        Finally
            ' The message box is shown in Finally, so an exception is reported once here and the
            ' caller only sees -255.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Shows the history entry at m_nRirekiPos in m_Rireki: header labels, body spread, total, log
    ''' kind, maintenance info and navigation button fonts. m_Rireki must hold an entry at that
    ''' index. An out-of-range position throws, is caught, and returns -255 with the message.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '共通部---------------------------------------------------
            With m_Rireki(m_nRirekiPos)

                Set_radShaDenSyuFl(.SHADEN_SYU_FL)

                ' With SIME_TYPE Syu the date is parsed and shown with a weekday in parentheses.
                ' The "(ddd)" part uses the current culture, unlike the invariant date part.
                ' Otherwise the stored date string is only reformatted.
                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    Dim dteWK As DateTime
                    dteWK = Com06.Com06_ToDate(.DEN_YMD, Com06.DATESTR_TYPE.YMD)
                    VoucherDateLabel.Text = dteWK.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & dteWK.ToString("(ddd)")
                Else
                    VoucherDateLabel.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    Dim dteWK As DateTime
                    ' SIME_YMD goes through Com06_99toDD before parsing or formatting, in both
                    ' branches.
                    dteWK = Com06.Com06_ToDate(Com06.Com06_99toDD(.SIME_YMD), Com06.DATESTR_TYPE.YMD)
                    lblSimeYmd.Text = dteWK.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & dteWK.ToString("(ddd)")
                Else
                    lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                BusinessRemarkLabel.Text = .JIGYOU_RM
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2
                FbFlagCheck.Checked = (.FB_FL <> 0)
                CurrencyLabel.Text = .TUKA_CD
                SetNumericLabelText(lblRate, .RATE)

                lblFilePath.Text = .FILE_PATH
                ' Only a value containing a backslash is made a clickable link over its full
                ' length. Any other value gets a zero-length LinkArea, so it behaves as plain
                ' text.
                If .FILE_PATH.Contains("\") Then
                    'パスのときだけリンクにする
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    'それ以外はただのラベル
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

            End With

            'スプレッド セット
            '-----------------
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, PO_ErrMsg) <> 0 Then Exit Try

            '合計金額
            With m_Rireki(m_nRirekiPos)
                SetNumericLabelText(TotalAmountLabel, .GokeiKin)
            End With

            ' Shows the position as 1-based, so index 0 appears as 1.
            lblRirekiPos.Text = (m_nRirekiPos + 1)
            InputPersonRemarkLabel.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            MaintenanceDateLabel.Text = m_Rireki(m_nRirekiPos).MNT_YMD
            With lblLogFl
                ' Green 新規 for Insert, blue 修正後 for Update, red 削除前 for Delete, and black 現在 for a
                ' LOG_FL of 0. Any other value shows (不明).
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case CType(0, genmLogKbn)
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            'フォント（太字、既定値）
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If
            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            MaintenanceProgramIdLabel.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            MaintenancePcNameLabel.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            iRet = 0
        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod().Name
        End Try

        Return iRet
    End Function

End Class
