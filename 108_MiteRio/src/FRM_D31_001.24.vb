' Provides three helpers for the purchase entry form. The first builds an eight-column pick list
' from order headers and opens a selection dialog. The second reads one purchase-order body line,
' with its lookup names and summed receipt history, into a line structure. The third loads
' supplier and payee master data into form members and derives closing-date arguments from the
' payee. Each starts with -255 as its result, so an early Exit Function or a caught exception
' returns -255 unless a specific code was set first; the body reader hands error text back to its
' caller, the other two show it in a dialog from Finally.
Option Explicit On

Imports System.Text
Imports LornefenCommonLib

''' <summary>
''' 仕入入力画面クラス
''' </summary>
''' <remarks></remarks>
Partial Public Class FRM_D31_001

    Inherits MiteRio.FRM_COM01_001

#Region "定数宣言"

    ''************************************************************************************/
    '   定数宣言
    ''************************************************************************************/

    ''************************************************************************************/
    '   変数宣言
    ''************************************************************************************/

#End Region

    ''' <summary>
    ''' サブ関数を使ったデータの検索
    ''' </summary>
    ''' <param name="PI_DataLst">検索対象のデータリスト</param>
    ''' <param name="PO_SelIdx">戻り値として選択されたインデックス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd), _
                                              ByRef PO_SelIdx As Integer) As Integer
        ' -255 is the result for every path that does not reach Return 0: a dialog that returns
        ' nonzero, or an exception caught below.
        ShowSansyoForJyuNo = -255
        Const MY_CSNAME2 As String = "ShowSansyoForJyuNo"
        Dim ErrMsg As String = ""
        Dim ForColStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim DetailLst As New List(Of FK05.gtypFK05Data)
        Dim DatRow As New FK05.gtypFK05Data
        Try

            ' Reset before the dialog call so the caller sees 0 if an exception occurs earlier;
            ' after a successful call the value comes from FK05.ShowSansyo, which receives it by
            ' reference.
            PO_SelIdx = 0

            'DropDownColStylesの設定

            ForColStyles.Initialize()

            ForColStyles.FrozenColCnt = 3

            ' Col_0 carries JDATA_NO with zero width, so the key travels with each row without
            ' taking screen space; the column styles Col_1 to Col_7 line up with Fld_1 to Fld_7 in
            ' the same order.
            With ForColStyles.Col_0
                .Title = "受注データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With ForColStyles.Col_1
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With

            With ForColStyles.Col_2
                .Title = "受注日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With ForColStyles.Col_3
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With ForColStyles.Col_4
                .Title = "納期"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With ForColStyles.Col_5
                .Title = "得意先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With ForColStyles.Col_6
                .Title = "納入先名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With ForColStyles.Col_7
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With
            With DetailLst
                .Clear()

                For I As Integer = 0 To PI_DataLst.Count - 1
                    ' DatRow is declared once outside the loop, so Initialize clears it before
                    ' each element is copied in.
                    DatRow.Initialize()

                    DatRow.Fld_0 = CStr(PI_DataLst(I).JDATA_NO)
                    DatRow.Fld_1 = PI_DataLst(I).JYU_NO
                    DatRow.Fld_2 = PI_DataLst(I).DEN_YMD
                    ' Only values exactly 8 characters long are reformatted with slashes; any
                    ' other length, including an empty string, is shown as stored, and the
                    ' delivery date below follows the same rule.
                    If DatRow.Fld_2.Length = 8 Then
                        DatRow.Fld_2 = Com06.ToYMDFormat(DatRow.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    DatRow.Fld_3 = PI_DataLst(I).KENMEI
                    DatRow.Fld_4 = PI_DataLst(I).NOUKI_YMD
                    If DatRow.Fld_4.Length = 8 Then
                        DatRow.Fld_4 = Com06.ToYMDFormat(DatRow.Fld_4, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    DatRow.Fld_5 = PI_DataLst(I).TOKSK_NM1
                    DatRow.Fld_6 = PI_DataLst(I).NOUNYU_NM1
                    DatRow.Fld_7 = PI_DataLst(I).TAN_RM
                    .Add(DatRow)

                Next
            End With

            'データ選択画面呼出し
            If FK05.ShowSansyo(Me, "受注No", ForColStyles, DetailLst, PO_SelIdx) <> 0 Then
                '選択なし終了
                Exit Function
            End If

            ' Reached only when FK05.ShowSansyo returned 0; any other return leaves the -255 set
            ' at the top.
            Return 0


        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message names
            ' this class and method rather than the place deeper down where the exception was
            ' thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf _
                   + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                   + sf.GetMethod.Name

        Finally
            ' Finally runs on every exit, but ErrMsg is filled only by the Catch block, so the
            ' dialog appears after an exception and not on a plain cancel.
            If ErrMsg <> "" Then
                Dim strMsg As String
                strMsg = ErrMsg
                MessageBox.Show(strMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' D22_HTU_BDのデータをBodyStructureに読込む関数
    ''' </summary>
    ''' <param name="PI_HDataNo"></param>
    ''' <param name="PI_HMeiSeq"></param>
    ''' <param name="PO_Struct"></param>
    ''' <param name="PO_ErrMsg">エラーが発生した場合のエラー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_D22_HTU_BD_Minyuuka(ByVal PI_HDataNo As Integer, _
                                              ByVal PI_HMeiSeq As Integer, _
                                             ByRef PO_Struct As typMeiHLineNoInput, _
                                             ByRef PO_ErrMsg As String) As Integer
        ' Results are the value of Com01Err.OK on success, Com01Err.Inv passed through from the
        ' query, or -255 with PO_ErrMsg filled on any other failure.
        Read_D22_HTU_BD_Minyuuka = -255

        Const MY_CSNAME2 As String = "Read_D22_HTU_BD_Minyuuka"

        Dim RtCd As Com01Def.Com01Err
        Dim SQL As New StringBuilder()
        Dim WrkStr As String
        Dim Ds1 As DataSet = Nothing
        Dim DatRow As DataRow

        Try

            ' Cleared first so a failed read returns an initialized structure rather than values
            ' left from a previous call.
            PO_Struct.Initialize()

            PO_ErrMsg = ""

            ' D22_HTU_BD の取得条件用
            SQL.Length = 0
            ' WrkStr is built once and appended as the WHERE clause of both the receipt
            ' aggregation subquery and the outer query, so the totals are limited to the same
            ' order, line, document codes, receipt flag and company as the line itself; the two ID
            ' values are Integers, so concatenation inserts digits only.
            SQL.AppendLine(" D21.HDATA_NO = " & PI_HDataNo & " AND ")
            SQL.AppendLine(" D22.HMEI_SEQ = " & PI_HMeiSeq & " AND ")
            ' Only lines with one of these nine DENKU_CD values and a NYUUKA_FL other than 1 are
            ' matched; a line outside them produces no row.
            SQL.AppendLine(" D22.DENKU_CD IN ('010', '020', '030', '012', '022', '032', '013', '023', '033') AND ")
            SQL.AppendLine(" D22.NYUUKA_FL <> " & 1 & " AND ")
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' string literal.
            SQL.AppendLine(" D22.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            WrkStr = SQL.ToString

            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" D21.HDATA_NO AS Hd_HDATA_NO, ")
            SQL.AppendLine(" D21.HTU_NO AS Hd_HTU_NO, ")
            SQL.AppendLine(" D21.CNTER AS Hd_CNTER, ")
            SQL.AppendLine(" D22.HMEI_SEQ, ")
            SQL.AppendLine(" D22.LINE_NO, ")
            SQL.AppendLine(" D22.DENKU_CD, ")
            SQL.AppendLine(" D22.JDATA_NO, ")
            SQL.AppendLine(" D22.JYU_NO, ")
            SQL.AppendLine(" D22.JMEI_SEQ, ")
            SQL.AppendLine(" D22.NYUUKA_FL, ")
            SQL.AppendLine(" D22.SOUKO_CD, ")
            SQL.AppendLine(" D22.HIN_CD, ")
            SQL.AppendLine(" D22.HIN_NM1, ")
            SQL.AppendLine(" D22.KIKAKU, ")
            SQL.AppendLine(" D22.HIN_SYU_CD, ")
            SQL.AppendLine(" D22.KAZEI_CD, ")
            SQL.AppendLine(" D22.ZEIRIT, ")
            SQL.AppendLine(" D22.G_TANKA_FL, ")
            SQL.AppendLine(" D22.IRI_SUR, ")
            SQL.AppendLine(" D22.CASE_SUR, ")
            SQL.AppendLine(" D22.TANI_JUR, ")
            SQL.AppendLine(" D22.SUR, ")
            SQL.AppendLine(" D22.TANI_NM, ")
            SQL.AppendLine(" D22.JUR, ")
            SQL.AppendLine(" D22.TANKA, ")
            SQL.AppendLine(" D22.TANKA, ")
            SQL.AppendLine(" D22.KIN, ")
            SQL.AppendLine(" D22.ZEIOFF, ")
            SQL.AppendLine(" D22.ZEI, ")
            SQL.AppendLine(" D22.IKKATUZEI, ")
            SQL.AppendLine(" D22.NOUKI_YMD, ")
            SQL.AppendLine(" D22.GAI_TANKA, ")
            SQL.AppendLine(" D22.GAI_KIN, ")
            SQL.AppendLine(" D22.BIKOU, ")
            SQL.AppendLine(" D22.BIKOU2, ")
            SQL.AppendLine(" D22.CHECK_MK, ")
            ' ISNULL gives an empty string or 0 when a LEFT JOIN finds no master or history row,
            ' so the CStr, CDec and CType conversions below receive a value instead of DBNull.
            SQL.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
            SQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            SQL.AppendLine(" ISNULL(M50.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")
            SQL.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            SQL.AppendLine(" ISNULL(M62.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            SQL.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaCnt, 0) AS NyuukaCnt, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaSur, 0) AS NyuukaSur, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaJur, 0) AS NyuukaJur, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaKin, 0) AS NyuukaKin, ")
            SQL.AppendLine(" ISNULL(M52.TUKA_CD, '') AS Hin_TUKA_CD, ")
            SQL.AppendLine(" ISNULL(M52.TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            SQL.AppendLine(" ISNULL(M52.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            SQL.AppendLine(" ISNULL(M52.SYOKEIHI_FL, 0) AS Hin_SYOKEIHI_FL, ")
            SQL.AppendLine(" ISNULL(M52.LOT_FL, 0) AS Hin_LOT_FL, ")
            SQL.AppendLine(" ISNULL(M52.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            SQL.AppendLine(" ISNULL(M52.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            SQL.AppendLine(" ISNULL(M52.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            '1190 ADD START
            SQL.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, " & 0 & ") AS Hin_ZAIKO_YOUHI, ")
            '1190 ADD END
            SQL.AppendLine(" ISNULL(D07.LINE_NO, 0) AS JLINE_NO ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D21_HTU_HD AS D21 ")
            SQL.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
            SQL.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ")
            SQL.AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ")
            SQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = C06.KAISYA_CD AND ")
            SQL.AppendLine("   D22.DENKU_CD = C06.DENKU_CD) ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = M50.KAISYA_CD AND ")
            SQL.AppendLine("   D22.SOUKO_CD = M50.SOUKO_CD) ")
            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = M62.KAISYA_CD AND ")
            SQL.AppendLine("   D22.HIN_SYU_CD = M62.HIN_SYU_CD) ")
            SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            SQL.AppendLine("  (D22.KAZEI_CD = M01.KAZEI) ")

            SQL.AppendLine(" LEFT JOIN ")
            SQL.AppendLine("  (")
            SQL.AppendLine()
            SQL.AppendLine("--- 発注入荷履歴_集計 ")
            SQL.AppendLine("SELECT ")

            ' Groups receipt records per company, order and line: NyuukaCnt counts the D23 rows
            ' and the three sums total SIR_SUR, SIR_JUR and SIR_KIN; a line with no receipts has
            ' no group row, so the outer ISNULL turns its totals into 0.
            SQL.AppendLine(" D22.KAISYA_CD, D22.HDATA_NO, D22.HMEI_SEQ, ")
            SQL.AppendLine(" COUNT(D23.NYUUKA_NO) AS NyuukaCnt, ")
            SQL.AppendLine(" SUM(D23.SIR_SUR) AS NyuukaSur, ")
            SQL.AppendLine(" SUM(D23.SIR_JUR) AS NyuukaJur, ")
            SQL.AppendLine(" SUM(D23.SIR_KIN) AS NyuukaKin ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D21_HTU_HD AS D21 ")
            SQL.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
            SQL.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ")
            SQL.AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ")
            SQL.AppendLine(" INNER JOIN D23_HTU_NYUUKA AS D23 ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = D23.KAISYA_CD AND ")
            SQL.AppendLine("   D22.HDATA_NO = D23.HDATA_NO AND ")
            SQL.AppendLine("   D22.HMEI_SEQ = D23.HMEI_SEQ) ")
            SQL.AppendLine("WHERE ")
            ' Inside the subquery the names D21 and D22 refer to the inner aliases, so the same
            ' WrkStr text filters both levels of the statement.
            SQL.AppendLine(WrkStr)

            SQL.AppendLine("GROUP BY ")
            SQL.AppendLine(" D22.KAISYA_CD, D22.HDATA_NO, D22.HMEI_SEQ ")
            SQL.AppendLine()
            SQL.AppendLine("  ) AS D23_G ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = D23_G.KAISYA_CD AND ")
            SQL.AppendLine("   D22.HDATA_NO = D23_G.HDATA_NO AND ")
            SQL.AppendLine("   D22.HMEI_SEQ = D23_G.HMEI_SEQ) ")

            SQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = M52.KAISYA_CD AND ")
            SQL.AppendLine("   D22.HIN_CD = M52.HIN_CD) ")

            ' Joins the linked order body to obtain its LINE_NO as JLINE_NO, which becomes 0 when
            ' the purchase line has no matching order line.
            SQL.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            SQL.AppendLine("  (D22.KAISYA_CD = D07.KAISYA_CD AND ")
            SQL.AppendLine("   D22.JDATA_NO = D07.JDATA_NO AND ")
            SQL.AppendLine("   D22.JMEI_SEQ = D07.JMEI_SEQ) ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(WrkStr)

            'データの取得
            Ds1 = New DataSet()
            ' The whole statement runs once into Ds1, and only its first table is read below.
            RtCd = gcnnMain.ExecuteAdapter(SQL.ToString, Ds1, "")

            If RtCd <> Com01Def.Com01Err.OK Then

                'ユーザー定義エラーの場合 15
                If RtCd = Com01Def.Com01Err.Inv Then
                    ' Com01Err.Inv is returned as-is with PO_ErrMsg left empty; every other
                    ' failure code falls through to Exit Function and returns -255 with a fixed
                    ' message.
                    Return RtCd
                Else
                    PO_ErrMsg = "発注データボディの読み込みに失敗しました。"
                    Exit Function
                End If

            End If

            ' Only the first row is read, since the filter names one order number and one line
            ' sequence; if no row matches, indexing Rows(0) throws, the Catch fills PO_ErrMsg with
            ' the exception text, and the result stays -255.
            DatRow = Ds1.Tables(0).Rows(0)

            PO_Struct.Hd_HDATA_NO = DatRow.Item("Hd_HDATA_NO")
            ' Code and key text columns are trimmed, while descriptive fields such as HIN_NM1,
            ' KIKAKU, BIKOU and BIKOU2 are copied untrimmed.
            PO_Struct.Hd_HTU_NO = CStr(DatRow.Item("Hd_HTU_NO")).Trim()
            PO_Struct.Hd_CNTER = DatRow.Item("Hd_CNTER")
            PO_Struct.HMEI_SEQ = DatRow.Item("HMEI_SEQ")
            PO_Struct.LINE_NO = DatRow.Item("LINE_NO")
            PO_Struct.DENKU_CD = CStr(DatRow.Item("DENKU_CD")).Trim()
            PO_Struct.JDATA_NO = DatRow.Item("JDATA_NO")
            PO_Struct.JYU_NO = DatRow.Item("JYU_NO")
            PO_Struct.JMEI_SEQ = DatRow.Item("JMEI_SEQ")
            PO_Struct.JLINE_NO = DatRow.Item("JLINE_NO")
            PO_Struct.NYUUKA_FL = DatRow.Item("NYUUKA_FL")
            PO_Struct.SOUKO_CD = CStr(DatRow.Item("SOUKO_CD")).Trim()
            PO_Struct.HIN_CD = CStr(DatRow.Item("HIN_CD")).Trim()
            PO_Struct.HIN_NM1 = DatRow.Item("HIN_NM1")
            PO_Struct.KIKAKU = DatRow.Item("KIKAKU")
            PO_Struct.HIN_SYU_CD = CStr(DatRow.Item("HIN_SYU_CD")).Trim()
            PO_Struct.KAZEI_CD = CStr(DatRow.Item("KAZEI_CD")).Trim()
            PO_Struct.ZEIRIT = DatRow.Item("ZEIRIT")
            PO_Struct.G_TANKA_FL = DatRow.Item("G_TANKA_FL")
            PO_Struct.IRI_SUR = DatRow.Item("IRI_SUR")
            PO_Struct.CASE_SUR = DatRow.Item("CASE_SUR")
            PO_Struct.TANI_JUR = DatRow.Item("TANI_JUR")
            PO_Struct.SUR = DatRow.Item("SUR")
            PO_Struct.TANI_NM = CStr(DatRow.Item("TANI_NM")).Trim()
            PO_Struct.JUR = DatRow.Item("JUR")
            PO_Struct.TANKA = DatRow.Item("TANKA")
            PO_Struct.KIN = DatRow.Item("KIN")
            PO_Struct.ZEIOFF = DatRow.Item("ZEIOFF")
            PO_Struct.ZEI = DatRow.Item("ZEI")
            PO_Struct.IKKATUZEI = DatRow.Item("IKKATUZEI")
            PO_Struct.NOUKI_YMD = CStr(DatRow.Item("NOUKI_YMD")).Trim
            PO_Struct.GAI_TANKA = DatRow.Item("GAI_TANKA")
            PO_Struct.GAI_KIN = DatRow.Item("GAI_KIN")
            PO_Struct.BIKOU = DatRow.Item("BIKOU")
            PO_Struct.BIKOU2 = DatRow.Item("BIKOU2")
            PO_Struct.CHECK_MK = DatRow.Item("CHECK_MK")
            PO_Struct.DENKU_RM = CStr(DatRow.Item("DENKU_RM")).Trim()
            PO_Struct.SOUKO_RM = CStr(DatRow.Item("SOUKO_RM")).Trim()

            'D22_HTU_BD で追加した項目
            PO_Struct.Sou_JIGYOU_CD = DatRow.Item("Sou_JIGYOU_CD")
            PO_Struct.HIN_SYU_RM = CStr(DatRow.Item("HIN_SYU_RM")).Trim()
            PO_Struct.HIN_SYU_BNR = DatRow.Item("HIN_SYU_BNR")
            PO_Struct.KAZEI_RM = CStr(DatRow.Item("KAZEI_RM")).Trim()

            PO_Struct.NyuukaCnt = DatRow.Item("NyuukaCnt")
            PO_Struct.NyuukaSur = DatRow.Item("NyuukaSur")
            PO_Struct.NyuukaJur = DatRow.Item("NyuukaJur")
            PO_Struct.NyuukaKin = DatRow.Item("NyuukaKin")

            ' Item-master values are converted explicitly; because of their ISNULL defaults, a
            ' line whose item has no master row gets 0 or an empty string here.
            PO_Struct.Hin_LOT_FL = CType(DatRow.Item("Hin_LOT_FL"), Integer)
            PO_Struct.Hin_TUKA_CD = CStr(DatRow.Item("Hin_TUKA_CD")).Trim()
            PO_Struct.Hin_JIGYOU_CD = CStr(DatRow.Item("Hin_JIGYOU_CD")).Trim()
            PO_Struct.Hin_KAZEI_SIRCD = CStr(DatRow.Item("Hin_KAZEI_SIRCD")).Trim()
            PO_Struct.Hin_SYOKEIHI_FL = CType(DatRow.Item("Hin_SYOKEIHI_FL"), Integer)
            PO_Struct.Hin_TANI_JUR = CDec(DatRow.Item("Hin_TANI_JUR"))
            PO_Struct.Hin_HIRI_SUR = CDec(DatRow.Item("Hin_HIRI_SUR"))
            PO_Struct.Hin_ZAIKO_YOUHI = CType(DatRow.Item("Hin_ZAIKO_YOUHI"), Integer)
            PO_Struct.Hin_JUR_TANI_NM = CType(DatRow.Item("Hin_JUR_TANI_NM"), String).Trim()

            ' RtCd.OK reads the enum member through the variable, so the success result is the
            ' value of Com01Err.OK.
            Return RtCd.OK

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                      + sf.GetMethod.Name
        Finally
            ' The inner Try keeps a disposal error from escaping Finally and replacing the result
            ' already set.
            Try '後始末
                If Ds1 IsNot Nothing Then
                    Ds1.Dispose()
                    Ds1 = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function


    ''' <summary>
    ''' M42構造体をm_Sihskにセットする関数
    ''' </summary>
    ''' <param name="PI_SirskCd">仕入先コード</param>
    ''' <param name="PI_SihskCd">支払先コード</param>
    ''' <remarks></remarks>
    Private Function GetSirskStruct(ByVal PI_SirskCd As String, _
                                    ByVal PI_SihskCd As String, _
                           Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer

        ' Results are 0 when both supplier and payee are resolved, 15 when the supplier lookup
        ' reports 15, and -255 otherwise; any ErrMsg text is shown in a dialog from Finally.
        GetSirskStruct = -255

        Const MY_CSNAME As String = "GetSirskStruct"

        Dim RtCd As Integer

        Dim ErrMsg As String = ""

        Try
            ' All three members are reset first, so after any failure they hold initialized values
            ' rather than the previous supplier's data.
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Sihsk.Initialize(False)

            ' The supplier is looked up with the caller's usage filter, which defaults to SiyoOn;
            ' a nonzero result exits before the payee is touched.
            RtCd = m_clsSirsk.GetOneSirsk(PI_SirskCd, ErrMsg, PI_FindSiyoKbn)
            If RtCd = 0 Then
                '取得できた場合
                m_Sirsk = m_clsSirsk.myData
            Else
                '取得できなかった場合
                If RtCd = 15 Then
                    GetSirskStruct = 15
                End If
                Exit Function
            End If

            ' Payee resolution goes in order: a blank code takes m_clsSirsk.OyaData, a code equal
            ' to the supplier code reuses m_Sirsk, a code equal to the supplier's own SIHSK_CD
            ' takes OyaData, and any other code gets its own lookup.
            If PI_SihskCd.Trim() = "" Then
                '親データを支払先にセットする。
                m_Sihsk = m_clsSirsk.OyaData
            ElseIf PI_SihskCd.Trim() = PI_SirskCd.Trim() Then
                '支払先コード＝仕入先コードの場合
                m_Sihsk = m_Sirsk
            ElseIf PI_SihskCd.Trim() = m_Sirsk.SIHSK_CD.Trim() Then
                '支払先コード＝仕入先のSIHSK_CD
                m_Sihsk = m_clsSirsk.OyaData
            Else
                '削除データも含めて検索する
                RtCd = m_clsSirsk.GetOneSirsk(PI_SihskCd, ErrMsg, MstDef.defFindSiyoKbn.All)
                ' A result of 15 replaces ErrMsg with a system-error message; any nonzero result
                ' exits with -255, and ErrMsg is shown by Finally if it is not empty.
                If RtCd = 0 Then
                    '取得できた場合
                    m_Sihsk = m_clsSirsk.myData
                Else
                    If RtCd = 15 Then
                        '取得できなかった場合
                        ErrMsg = "システムエラーです。" + vbCrLf + _
                                 "処理対象の仕入データの支払先のマスタのデータが削除されています。"
                    End If
                    Exit Function
                End If
            End If

            ' These arguments always come from the resolved payee, not the supplier: slot 0 takes
            ' KAISYU_CD_TUDO and KAISYU_NM_TUDO, and slots 1 to 3 take SIME_YMD1 to SIME_YMD3 with
            ' the matching KAISYU_CD and KAISYU_NM fields. SIME_YMD values are left-padded to two
            ' digits, so a SIME_YMD1 of 5 becomes "05".
            With m_SimeYmdChkArgs
                .SIME_TYPE = m_Sihsk.SIME_TYPE
                .KAISYU_CD(0) = Trim(m_Sihsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Sihsk.KAISYU_NM_TUDO)
                .SIME_YMD(1) = CStr(m_Sihsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Sihsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Sihsk.KAISYU_NM1)
                .SIME_YMD(2) = CStr(m_Sihsk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(m_Sihsk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(m_Sihsk.KAISYU_NM2)
                .SIME_YMD(3) = CStr(m_Sihsk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(m_Sihsk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(m_Sihsk.KAISYU_NM3)
                ' Both KET_ slots are set to empty strings; nothing in this method fills them with
                ' data.
                .KET_MD(0) = ""
                .KET_KAISYU_CD(0) = ""
                .KET_KAISYU_NM(0) = ""
                .KET_MD(1) = ""
                .KET_KAISYU_CD(1) = ""
                .KET_KAISYU_NM(1) = ""
            End With

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf _
                   + sf.GetMethod.ReflectedType.ToString + vbCrLf _
                   + sf.GetMethod.Name
        Finally
            ' ErrMsg may come from GetOneSirsk, from the deleted-payee case or from the Catch
            ' block, and is shown only when not empty, with C_GAMEN_NAME as the dialog caption.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
