' Reads the body rows of a production header from D62_PRD_BD, compares two header structures field
' by field, formats numeric labels, and shows a lookup list of production records. SetToStructHd
' fills a header from a DataRow and gives it a new, empty Bd list. Read_D62_PRD_BD then appends
' one BodyRecord per body row to that list through SetToStructBd, so the header must be converted
' before its body is read. CompareDataList walks two such headers and their Bd lists by position,
' which relies on the LINE_NO ordering used when reading. The functions report errors through
' integer codes and a message string, not by throwing.
Imports System.Text
Partial Public Class LotSlipEntryForm
    Inherits FRM_COM01_001

#Region "関数定義(既存処理)"
    ''' <summary>
    ''' 生産データ：ボディ読込(D62_PRD_BD)
    ''' </summary>
    ''' <param name="P_OneHd">(INP)ヘッダ構造体</param>
    ''' <param name="PO_ErrMsg">(OUT)メッセージ</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    Private Function Read_D62_PRD_BD(ByRef P_OneHd As HeaderRecord, ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure value, so an early Exit Try or a caught exception returns -255
        ' unless the Inv branch or the success path sets something else.
        Dim RtG As Integer = -255
        Dim cERR As Com01Def.Com01Err
        Dim SQL As New StringBuilder
        Dim ds As DataSet = Nothing

        ' A single oneBd is refilled by SetToStructBd for each row before it is added to the list.
        Dim oneBd As BodyRecord
        oneBd = New BodyRecord()

        Try
            'ERR MSG
            PO_ErrMsg = ""

            'SQL作成
            SQL.Length = 0
            ' The LEFT JOINs keep body rows that have no matching master row. ISNULL turns the
            ' missing names into '', which matters because SetToStructBd applies CStr to DENKU_RM
            ' and SOUKO_RM, and CStr fails on DBNull.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" PB.*, ")
            SQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            SQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            SQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D62_PRD_BD AS PB ")
            SQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            SQL.AppendLine("   DK.DENKU_CD = PB.DENKU_CD AND ")
            ' Single quotes in the company code are doubled so the value stays one SQL literal.
            ' For example, a code A'B becomes 'A''B'.
            SQL.AppendLine("   DK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            SQL.AppendLine("   SK.SOUKO_CD = PB.SOUKO_CD AND ")
            SQL.AppendLine("   SK.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            SQL.AppendLine("   HS.HIN_SYU_CD = PB.HIN_SYU_CD AND ")
            SQL.AppendLine("   HS.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            SQL.AppendLine("WHERE ")
            ' DATA_NO is an integer and is appended without quotes. KAISYA_CD on the next line is
            ' quoted and escaped.
            SQL.AppendLine(" PB.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            SQL.AppendLine(" PB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")

            ' Rows come back in LINE_NO order. CompareDataList compares body lines by list index,
            ' so this order is what makes two reads of the same data line up.
            SQL.AppendLine("ORDER BY ")
            SQL.AppendLine(" PB.LINE_NO ")

            'ExecuteAdapter
            ds = New DataSet
            ' The result set is read from ds.Tables(0) below.
            cERR = FK01.gcnnMain.ExecuteAdapter(SQL.ToString(), ds, "")

            'ERRチェック
            If cERR <> Com01Def.Com01Err.Ok Then
                ' An Inv result returns 15 with PO_ErrMsg left empty, so the caller can tell it
                ' apart from other errors, which return -255 with a message.
                If cERR = Com01Def.Com01Err.Inv Then
                    RtG = 15
                Else
                    PO_ErrMsg = "生産データボディの読み込みに失敗しました。"
                End If
                ' Exit Try runs the Finally block and then returns the current RtG.
                Exit Try
            End If

            ' With zero rows the loop does not run, Bd is left unchanged, and the function still
            ' returns RTN_OK.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                '取得テータ行
                Dim row As DataRow = ds.Tables(0).Rows(i)
                ' 行数分、構造体のテーブルに格納
                SetToStructBd(row, oneBd)
                P_OneHd.Bd.Add(oneBd)

            Next i

            ' Rows are only appended, never cleared here. Calling this twice on the same header
            ' without rebuilding it through SetToStructHd doubles the body lines.
            RtG = RTN_OK

        Catch ex As Exception
            ' Frame 0 is this method, so the message holds the exception text followed by the
            ' declaring type and the method name on separate lines.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString & ControlChars.NewLine & st.GetMethod().Name
        Finally
            ' The nested Try keeps a failure while disposing the DataSet from replacing the return
            ' code or the message set above.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtG

    End Function

    ''' <summary>
    ''' ヘッダ用DataRowから構造体に格納
    ''' </summary>
    ''' <param name="PI_dr">(INP)ヘッダー テーブル行</param>
    ''' <param name="PO_Struct">(OUT)ヘッダー 構造体</param>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As HeaderRecord)

        ' Every column goes through CStr, CInt, CDec or CDate, so a DBNull in any of them throws
        ' InvalidCastException to the caller. String fields are all trimmed.
        With PI_dr
            PO_Struct.KAISYA_CD = CStr(.Item("KAISYA_CD")).Trim
            PO_Struct.DATA_NO = CInt(.Item("DATA_NO"))
            PO_Struct.SETL_YMD = CStr(.Item("SETL_YMD")).Trim
            PO_Struct.MON_SIMYMD = CStr(.Item("MON_SIMYMD")).Trim
            PO_Struct.DEN_YMD = CStr(.Item("DEN_YMD")).Trim
            PO_Struct.DEN_NO = CInt(.Item("DEN_NO"))
            PO_Struct.TAN_CD = CStr(.Item("TAN_CD")).Trim
            PO_Struct.TAN_RM = CStr(.Item("TAN_RM")).Trim
            PO_Struct.BUKA_CD = CStr(.Item("BUKA_CD")).Trim
            PO_Struct.JIGYOU_CD = CStr(.Item("JIGYOU_CD")).Trim
            PO_Struct.JIGYOU_RM = CStr(.Item("JIGYOU_RM")).Trim
            PO_Struct.KANSEIHIN_CD = CStr(.Item("KANSEIHIN_CD")).Trim
            PO_Struct.KANSEIHIN_NM1 = CStr(.Item("KANSEIHIN_NM1")).Trim
            PO_Struct.KANSEIHIN_KIKAKU = CStr(.Item("KANSEIHIN_KIKAKU")).Trim
            PO_Struct.LOT_RENBAN = CInt(.Item("LOT_RENBAN"))
            PO_Struct.LOT_NO = CStr(.Item("LOT_NO")).Trim
            PO_Struct.SELL_BY_YMD = CStr(.Item("SELL_BY_YMD")).Trim
            PO_Struct.G_TANKA_FL = CStr(.Item("G_TANKA_FL")).Trim
            ' The TANI and JURTANI fields are filled from the TANI_NM and JUR_TANI_NM columns.
            PO_Struct.TANI = CStr(.Item("TANI_NM")).Trim
            PO_Struct.JURTANI = CStr(.Item("JUR_TANI_NM")).Trim
            PO_Struct.KIKAKU = CStr(.Item("KIKAKU")).Trim
            PO_Struct.SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim
            PO_Struct.SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim
            PO_Struct.SUR = CDec(.Item("SUR"))
            PO_Struct.JUR = CDec(.Item("JUR"))
            PO_Struct.TANKA = CDec(.Item("TANKA"))
            PO_Struct.KIN = CDec(.Item("KIN"))
            PO_Struct.BIKOU = CStr(.Item("BIKOU")).Trim
            PO_Struct.START_YMD = CStr(.Item("START_YMD")).Trim
            PO_Struct.END_YMD = CStr(.Item("END_YMD")).Trim
            PO_Struct.MEMO = CStr(.Item("MEMO")).Trim
            PO_Struct.JYU_NO = CStr(.Item("JYU_NO")).Trim
            PO_Struct.JLINE_NO = CInt(.Item("JLINE_NO"))
            PO_Struct.CHECK_FL = CInt(.Item("CHECK_FL"))
            PO_Struct.DENH_FL = CInt(.Item("DENH_FL"))
            ' The integer LOG_FL is cast straight to genmLogKbn with no range check.
            PO_Struct.LOG_FL = CType(CInt(.Item("LOG_FL")), FKDef.genmLogKbn)
            PO_Struct.MNT_PG_ID = CStr(.Item("MNT_PG_ID")).Trim
            PO_Struct.MNT_PC_NM = CStr(.Item("MNT_PC_NM")).Trim
            ' MNT_YMD is stored as text in the fixed yyyy/MM/dd HH:mm:ss pattern using invariant
            ' format info, so the result does not depend on the machine culture.
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN")).Trim
            PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM")).Trim
            PO_Struct.CNTER = CInt(.Item("CNTER"))

            'ボディ
            PO_Struct.Bd = New List(Of BodyRecord)
            ' Any body lines the structure held before are dropped here. Read_D62_PRD_BD fills the
            ' new list afterwards.
            PO_Struct.Bd.Clear

        End With

    End Sub

    ''' <summary>
    ''' ボディ用DataRowから構造体に格納
    ''' </summary>
    ''' <param name="PI_dr">(INP)ボディ テーブル行</param>
    ''' <param name="PO_Struct">(OUT)ボディ 構造体</param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As BodyRecord)

        ' Unlike the header conversion, G_TANKA_FL, HIN_NM1, KIKAKU, BIKOU and BIKOU2 are not
        ' trimmed. Trailing spaces in those columns stay, and CompareDataList counts them as
        ' differences.
        With PI_dr
            PO_Struct.LINE_NO = CInt(.Item("LINE_NO"))
            PO_Struct.DENKU_CD = CStr(.Item("DENKU_CD")).Trim
            PO_Struct.DENKU_RM = CStr(.Item("DENKU_RM")).Trim
            PO_Struct.HIN_CD = CStr(.Item("HIN_CD")).Trim
            PO_Struct.LOT_RENBAN = CInt(.Item("LOT_RENBAN"))
            PO_Struct.LOT_NO = CStr(.Item("LOT_NO")).Trim
            PO_Struct.SELL_BY_YMD = CStr(.Item("SELL_BY_YMD")).Trim
            PO_Struct.G_TANKA_FL = CStr(.Item("G_TANKA_FL"))
            PO_Struct.HIN_NM1 = CStr(.Item("HIN_NM1"))
            PO_Struct.KIKAKU = CStr(.Item("KIKAKU"))
            PO_Struct.SOUKO_CD = CStr(.Item("SOUKO_CD")).Trim
            PO_Struct.SOUKO_RM = CStr(.Item("SOUKO_RM")).Trim
            PO_Struct.KOUSEI_SUR = CDec(.Item("KOUSEI_SUR"))
            PO_Struct.SUR = CDec(.Item("SUR"))
            PO_Struct.TANI_NM = CStr(.Item("TANI_NM")).Trim
            PO_Struct.KOUSEI_JUR = CDec(.Item("KOUSEI_JUR"))
            PO_Struct.JUR = CDec(.Item("JUR"))
            PO_Struct.TANKA = CDec(.Item("TANKA"))
            PO_Struct.KIN = CDec(.Item("KIN"))
            PO_Struct.BIKOU = CStr(.Item("BIKOU"))
            PO_Struct.BIKOU2 = CStr(.Item("BIKOU2"))
            PO_Struct.CHECK_MK = CInt(.Item("CHECK_MK"))
        End With

    End Sub

    ''' <summary>
    ''' データ比較
    ''' </summary>
    ''' <param name="PI_OneHd1">(INP)ヘッダ構造体</param>
    ''' <param name="PI_OneHd2">(INP)ヘッダ構造体</param>
    ''' <param name="PO_ErrMsg">(OUT)メッセージ</param>
    ''' <returns>0:一致、0以外:不一致または失敗</returns>
    Private Function CompareDataList(ByRef PI_OneHd1 As HeaderRecord, ByRef PI_OneHd2 As HeaderRecord, ByRef PO_ErrMsg As String) As Integer

        ' 50 is the result for a mismatch. Each Exit Function below leaves that value in place,
        ' RTN_OK is returned only when every check passes, and an exception gives -255.
        CompareDataList = 50

        Try
            'ERR MSG
            PO_ErrMsg = ""

            '退避用HD<>HDの場合
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Function
            ' Only the fields listed are compared. For example, DEN_NO, KANSEIHIN_CD and the name
            ' fields such as TAN_RM or SOUKO_RM can differ and the records still count as equal.
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Function

            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Function
            If PI_OneHd1.JYU_NO <> PI_OneHd2.JYU_NO Then Exit Function
            If PI_OneHd1.JLINE_NO <> PI_OneHd2.JLINE_NO Then Exit Function
            If PI_OneHd1.START_YMD <> PI_OneHd2.START_YMD Then Exit Function
            If PI_OneHd1.END_YMD <> PI_OneHd2.END_YMD Then Exit Function
            If PI_OneHd1.SOUKO_CD <> PI_OneHd2.SOUKO_CD Then Exit Function
            If PI_OneHd1.LOT_RENBAN <> PI_OneHd2.LOT_RENBAN Then Exit Function
            If PI_OneHd1.LOT_NO <> PI_OneHd2.LOT_NO Then Exit Function
            If PI_OneHd1.SELL_BY_YMD <> PI_OneHd2.SELL_BY_YMD Then Exit Function
            If PI_OneHd1.G_TANKA_FL <> PI_OneHd2.G_TANKA_FL Then Exit Function
            If PI_OneHd1.TANI <> PI_OneHd2.TANI Then Exit Function
            If PI_OneHd1.JURTANI <> PI_OneHd2.JURTANI Then Exit Function

            If PI_OneHd1.KIKAKU <> PI_OneHd2.KIKAKU Then Exit Function
            ' The quantities and amounts are compared as Decimal values, so 1.0 and 1.00 are
            ' treated as equal.
            If PI_OneHd1.SUR <> PI_OneHd2.SUR Then Exit Function
            If PI_OneHd1.JUR <> PI_OneHd2.JUR Then Exit Function
            If PI_OneHd1.KIN <> PI_OneHd2.KIN Then Exit Function
            If PI_OneHd1.TANKA <> PI_OneHd2.TANKA Then Exit Function

            If PI_OneHd1.BIKOU <> PI_OneHd2.BIKOU Then Exit Function
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Exit Function

            ' The count is checked before the loop, so indexing Bd(i) on the second header cannot
            ' go out of range.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Function

            ' Lines are matched by position, not by LINE_NO lookup. The same lines in a different
            ' order count as a mismatch, and two empty bodies pass.
            For i As Integer = 0 To PI_OneHd1.Bd.Count - 1

                If PI_OneHd1.Bd(i).LINE_NO <> PI_OneHd2.Bd(i).LINE_NO Then Exit Function
                If PI_OneHd1.Bd(i).DENKU_CD <> PI_OneHd2.Bd(i).DENKU_CD Then Exit Function
                If PI_OneHd1.Bd(i).HIN_CD <> PI_OneHd2.Bd(i).HIN_CD Then Exit Function
                If PI_OneHd1.Bd(i).HIN_NM1 <> PI_OneHd2.Bd(i).HIN_NM1 Then Exit Function

                If PI_OneHd1.Bd(i).KIKAKU <> PI_OneHd2.Bd(i).KIKAKU Then Exit Function
                If PI_OneHd1.Bd(i).SOUKO_CD <> PI_OneHd2.Bd(i).SOUKO_CD Then Exit Function
                If PI_OneHd1.Bd(i).LOT_RENBAN <> PI_OneHd2.Bd(i).LOT_RENBAN Then Exit Function
                If PI_OneHd1.Bd(i).LOT_NO <> PI_OneHd2.Bd(i).LOT_NO Then Exit Function
                If PI_OneHd1.Bd(i).SELL_BY_YMD <> PI_OneHd2.Bd(i).SELL_BY_YMD Then Exit Function
                If PI_OneHd1.Bd(i).G_TANKA_FL <> PI_OneHd2.Bd(i).G_TANKA_FL Then Exit Function
                If PI_OneHd1.Bd(i).KOUSEI_SUR <> PI_OneHd2.Bd(i).KOUSEI_SUR Then Exit Function

                If PI_OneHd1.Bd(i).SUR <> PI_OneHd2.Bd(i).SUR Then Exit Function
                If PI_OneHd1.Bd(i).TANI_NM <> PI_OneHd2.Bd(i).TANI_NM Then Exit Function
                If PI_OneHd1.Bd(i).KOUSEI_JUR <> PI_OneHd2.Bd(i).KOUSEI_JUR Then Exit Function
                If PI_OneHd1.Bd(i).JUR <> PI_OneHd2.Bd(i).JUR Then Exit Function
                If PI_OneHd1.Bd(i).TANKA <> PI_OneHd2.Bd(i).TANKA Then Exit Function
                If PI_OneHd1.Bd(i).KIN <> PI_OneHd2.Bd(i).KIN Then Exit Function

                If PI_OneHd1.Bd(i).BIKOU <> PI_OneHd2.Bd(i).BIKOU Then Exit Function
                If PI_OneHd1.Bd(i).BIKOU2 <> PI_OneHd2.Bd(i).BIKOU2 Then Exit Function
                If PI_OneHd1.Bd(i).CHECK_MK <> PI_OneHd2.Bd(i).CHECK_MK Then Exit Function

            Next i

            Return RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString & ControlChars.NewLine & st.GetMethod().Name
            ' This is reached, for example, when either header's Bd list is Nothing.
            CompareDataList = -255
        End Try

    End Function

    ''' <summary>
    ''' 数値をラベル表示にセットする
    ''' </summary>
    ''' <param name="PI_Label">(INP)ラベル</param>
    ''' <param name="PI_Value">(INP)値</param>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' A Nothing label is ignored rather than raising an error.
        If PI_Label Is Nothing Then
            Exit Sub
        End If

        With PI_Label
            '-の場合は色を赤くする
            If IsNumeric(PI_Value) = True AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' Text is cleared first, so non-numeric input leaves the label blank.
            .Text = ""

            If IsNumeric(PI_Value) = True Then

                ' The format is chosen by comparing this label's Name with the names of three
                ' specific form labels. SurLabel, JurLabel and lblTanka use their configured
                ' display formats, and any other label is treated as an amount.
                Select Case PI_Label.Name
                    Case SurLabel.Name
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtSurSyosuDisp)
                    Case JurLabel.Name
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtJurSyosuDisp)
                    Case lblTanka.Name
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtTankaSyosuDisp)
                    Case Else
                        '金額
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If
        End With

    End Sub

    ''' <summary>
    ''' 生産データ順に参照を表示
    ''' </summary>
    ''' <param name="PI_DataLst">(INP)生産データリスト</param>
    ''' <param name="PO_SelIdx">(OUT)選択したインデックス</param>
    ''' <returns>0:成功、0以外:失敗</returns>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03Prd.ProductionRecord), ByRef PO_SelIdx As Integer) As Integer

        ' Stays -255 unless the lookup returns RTN_OK, including when the dialog call itself
        ' reports failure.
        ShowSansyoForDenNo = -255

        Dim strErrMsg As String = ""

        Dim ColStyles As New FK05.gtypFK05ColStyles
        Dim Listdata As New List(Of FK05.gtypFK05Data)
        Dim OneLine As New FK05.gtypFK05Data

        Try

            ' The selection index is reset to 0 before the dialog runs, so a failed call leaves 0
            ' rather than an earlier value.
            PO_SelIdx = 0

            ColStyles.Initialize()
            ' The first five columns, data number through product code, are frozen when scrolling.
            ColStyles.FrozenColCnt = 5

            'Col_0:データNo
            With ColStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                ' The data-number column carries DATA_NO but is given zero width.
                .Width = 0
                .Visible = True
            End With

            'Col_1:削除
            With ColStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            'Col_2:伝票No
            With ColStyles.Col_2
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 75
                .Visible = True
            End With

            'Col_3:伝票日付
            With ColStyles.Col_3
                .Title = "伝票日付"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 90
                .Visible = True
            End With

            'Col_4:完成品コード
            With ColStyles.Col_4
                .Title = "完成品コード"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            'Col_5:完成品名
            With ColStyles.Col_5
                .Title = "完成品名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            'Col_6:担当者名
            With ColStyles.Col_6
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With

            With Listdata
                'クリア
                .Clear()

                ' Rows are added in PI_DataLst order, one row per record.
                For i As Integer = 0 To PI_DataLst.Count - 1

                    'Fld_0:データNo
                    OneLine.Initialize()
                    ' OneLine is reinitialised at the start of each row, so no field carries over
                    ' from the previous record.
                    OneLine.Fld_0 = CStr(PI_DataLst(i).DATA_NO)

                    'Fld_1：削除
                    If PI_DataLst(i).LOG_FL = FKDef.genmLogKbn.Delete Then
                        OneLine.Fld_1 = "■"
                    Else
                        OneLine.Fld_1 = "□"
                    End If

                    'Fld_2:伝票No
                    OneLine.Fld_2 = CStr(PI_DataLst(i).DEN_NO)

                    'Fld_3:伝票日付
                    OneLine.Fld_3 = PI_DataLst(i).DEN_YMD
                    ' Only an 8-character date is converted with the SLASH_YMD type. Dates of any
                    ' other length are shown as stored.
                    If OneLine.Fld_3.Length = 8 Then
                        OneLine.Fld_3 = Com06.ToYMDFormat(OneLine.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    'Fld_4:完成品コード
                    OneLine.Fld_4 = PI_DataLst(i).KANSEIHIN_CD

                    'Fld_5:完成品名
                    OneLine.Fld_5 = PI_DataLst(i).KANSEIHIN_NM1

                    'Fld_6:担当者略名
                    OneLine.Fld_6 = PI_DataLst(i).TAN_RM

                    .Add(OneLine)

                Next i
            End With


            '参照呼び出し
            If FK05.ShowSansyo(Me, "伝票No", ColStyles, Listdata, PO_SelIdx) <> RTN_OK Then
                Exit Try
            End If

            Return RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString & ControlChars.NewLine & st.GetMethod().Name
        Finally
            ' The message box appears only when an exception filled strErrMsg.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "生産更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region


End Class
