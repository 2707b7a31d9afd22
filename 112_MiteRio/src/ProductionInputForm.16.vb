' Adds three helpers to the production input form. ShowSansyoForDenNo turns production slip
' headers into grid rows, opens them in FK05.ShowSansyo and passes back the chosen row.
' Read_D07_JYU_BD reads one order body line, with its header and its master lookups, into an
' OrderBodyRecord. Read_M52_HIN_Buzai reads a finished product's components and builds production
' detail lines, scaling quantity, weight, price and amount to the production quantity. All three
' start at -255 and return 0 on success, and filter on the company code in gstrKaiCd. Only the
' first shows its own message box; the other two return the text in PO_ErrMsg.
Option Explicit On

#Region "インポート"
Imports System.Text

#End Region

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"
#End Region

#Region "メソッド"

    '******************************************************************************
    '機能　：　伝票No参照画面を表示する
    '入力　：　PI_DataLst：画面表示データリスト
    '　　　　　PO_SelIdx：選択された行インデックス
    '出力　：　ＯＫの場合は０
    '******************************************************************************
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of ProductionSlipStore.ProductionHeader),
                                        ByRef PO_SelIdx As Integer) As Integer

        '戻り値初期化
        ShowSansyoForDenNo = -255

        'ローカル変数の宣言
        Dim strErrMsg As String = ""
        ' typSpdCols carries the column layout and prdDataLst the rows; both are handed together
        ' to FK05.ShowSansyo, which pairs Col_n with field Fld_n of every row.
        Dim typSpdCols As FK05.gtypFK05ColStyles = Nothing
        Dim prdDataLst As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        ' typSpdData is one working row reused for every header; Initialize is called at the top
        ' of each loop pass before any field is set, and the row is then added to prdDataLst.
        Dim typSpdData As FK05.gtypFK05Data = Nothing
        Dim intRowCnt As Integer

        Try

            ' Set to 0 before any other work, so that if an exception occurs before
            ' FK05.ShowSansyo runs, the caller's variable holds 0 rather than an earlier value.
            PO_SelIdx = 0

            'スプレッドＣｏｌ情報設定
            typSpdCols.Initialize()

            '先頭列の固定列数
            typSpdCols.FrozenColCnt = 3

            ' The first three columns (data no, slip no, slip date) are frozen by FrozenColCnt =
            ' 3. Col_0 is marked visible but has width 0, so the data no occupies a column without
            ' taking screen space.
            With typSpdCols.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With
            With typSpdCols.Col_1
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With typSpdCols.Col_2
                .Title = "伝票日付"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                .Width = 80
                .Visible = True
            End With
            ' The status column is hidden, yet Fld_3 is still filled for each row below.
            With typSpdCols.Col_3
                .Title = "状況"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 50
                .Visible = False
            End With
            With typSpdCols.Col_4
                .Title = "完成品コード"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With typSpdCols.Col_5
                .Title = "完成品名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With typSpdCols.Col_6
                .Title = "生産数量"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            ' The order no column is hidden as well, while Fld_7 is still filled from JYU_NO.
            With typSpdCols.Col_7
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = False
            End With
            With typSpdCols.Col_8
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With


            ' One row is added per header in the same order as PI_DataLst, so position n in
            ' prdDataLst corresponds to PI_DataLst(n). Keep this order if rows are ever filtered
            ' or sorted, or the selected index will point at the wrong header.
            With prdDataLst
                .Clear()

                ' An empty PI_DataLst skips the loop, and the lookup is still shown with no rows.
                For intRowCnt = 0 To PI_DataLst.Count - 1
                    typSpdData.Initialize()

                    typSpdData.Fld_0 = PI_DataLst(intRowCnt).DATA_NO
                    typSpdData.Fld_1 = PI_DataLst(intRowCnt).DEN_NO
                    typSpdData.Fld_2 = PI_DataLst(intRowCnt).DEN_YMD
                    ' Only a value of exactly 8 characters is converted by ToYMDFormat with
                    ' SLASH_YMD. Any other length, such as an empty string, is shown unchanged.
                    If typSpdData.Fld_2.Length = 8 Then
                        typSpdData.Fld_2 = ToYMDFormat(typSpdData.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    ' A PRD_STATE other than Mi, Start or Finish sets no label, so Fld_3 keeps
                    ' whatever Initialize gave it.
                    Select Case PI_DataLst(intRowCnt).PRD_STATE
                        Case FKDef.genmPrdState.Mi
                            typSpdData.Fld_3 = "未着手"
                        Case FKDef.genmPrdState.Start
                            typSpdData.Fld_3 = "生産中"
                        Case FKDef.genmPrdState.Finish
                            typSpdData.Fld_3 = "完了"
                    End Select
                    typSpdData.Fld_4 = PI_DataLst(intRowCnt).KANSEIHIN_CD
                    typSpdData.Fld_5 = PI_DataLst(intRowCnt).KANSEIHIN_NM1
                    ' The quantity becomes thousands-separated text with no decimals. For example,
                    ' 12345.6 is displayed as "12,346".
                    typSpdData.Fld_6 = Format(PI_DataLst(intRowCnt).SUR, "#,##0")
                    typSpdData.Fld_7 = PI_DataLst(intRowCnt).JYU_NO
                    typSpdData.Fld_8 = PI_DataLst(intRowCnt).TAN_RM

                    '行データをDatasetへ追加
                    .Add(typSpdData)
                Next
            End With

            ' A non-zero result from the lookup leaves the return value at -255 and shows no
            ' message, because strErrMsg is still empty.
            If FK05.ShowSansyo(Me, "伝票No", typSpdCols, prdDataLst, PO_SelIdx) <> 0 Then
                Exit Function
            End If

            '終了処理
            ShowSansyoForDenNo = 0

            '例外エラー時
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name after the exception text.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & .GetMethod().ReflectedType.ToString & vbCrLf _
                          & .GetMethod().Name
            End With
        Finally
            '異常時MSGBOX表示
            If strErrMsg <> "" Then
                ' The message box appears only when the Catch filled strErrMsg. In that case the
                ' function still returns -255.
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function


    '******************************************************************************
    '機能　：　受注データボディー読込
    '入力　：　PI_JDataNo:読込受注データNo
    '　　　　　PI_JMeiSeq:読込受注データ明細SEQ
    '　　　　　PO_Struct：明細１行データ格納構造体
    '　　　　　PO_ErrMsg：呼出元でMsgBox出すエラーメッセージ
    '出力　：　ＯＫの場合は０
    '******************************************************************************
    Private Function Read_D07_JYU_BD(ByVal PI_JDataNo As Integer,
                                     ByVal PI_JMeiSeq As Integer,
                                     ByRef PO_Struct As OrderBodyRecord,
                                     ByRef PO_ErrMsg As String) As Integer

        '戻り値初期化
        Read_D07_JYU_BD = -255

        'ローカル変数の宣言
        Dim udtError As Com01Def.Com01Err
        ' The same StringBuilder is used twice: first to build the WHERE condition into strWhere,
        ' then, after Length = 0 clears it, to build the full query that ends with that condition.
        Dim strSQL As New StringBuilder
        Dim strWhere As String
        Dim typData As DataSet = Nothing
        Dim typDataRow As DataRow


        Try

            'パラメータ初期化
            PO_Struct.Initialize()
            PO_ErrMsg = ""

            '取得条件を作成
            strSQL.Length = 0
            ' The two numeric keys are concatenated as numbers. The company code has single quotes
            ' doubled so that it stays inside its SQL string literal.
            strSQL.AppendLine(" D06.JDATA_NO = " & PI_JDataNo & " AND ")
            strSQL.AppendLine(" D07.JMEI_SEQ = " & PI_JMeiSeq & " AND ")
            strSQL.AppendLine(" D06.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strWhere = strSQL.ToString()

            'SQL文の設定
            strSQL.Length = 0
            ' Header columns get the Hd_ prefix, and these aliases are the exact names read back
            ' into the Hd_ fields of PO_Struct below.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D06.JDATA_NO AS Hd_JDATA_NO, ")
            strSQL.AppendLine(" D06.JYU_NO AS Hd_JYU_NO, ")
            strSQL.AppendLine(" D06.CNTER AS Hd_CNTER, ")
            strSQL.AppendLine(" D07.JMEI_SEQ, ")
            strSQL.AppendLine(" D07.LINE_NO, ")
            strSQL.AppendLine(" D07.DENKU_CD, ")
            strSQL.AppendLine(" D07.SYUKKA_FL, ")
            strSQL.AppendLine(" D07.SOUKO_CD, ")
            strSQL.AppendLine(" D07.HIN_CD, ")
            strSQL.AppendLine(" D07.HIN_NM1, ")
            strSQL.AppendLine(" D07.KIKAKU, ")
            strSQL.AppendLine(" D07.HIN_SYU_CD, ")
            strSQL.AppendLine(" D07.KAZEI_CD, ")
            strSQL.AppendLine(" D07.ZEIRIT, ")
            strSQL.AppendLine(" D07.TANKA_FL, ")
            strSQL.AppendLine(" D07.G_TANKA_FL, ")
            strSQL.AppendLine(" D07.IRI_SUR, ")
            strSQL.AppendLine(" D07.CASE_SUR, ")
            strSQL.AppendLine(" D07.TANI_JUR, ")
            strSQL.AppendLine(" D07.SUR, ")
            strSQL.AppendLine(" D07.TANI_NM, ")
            strSQL.AppendLine(" D07.JUR, ")
            strSQL.AppendLine(" D07.TANKA, ")
            strSQL.AppendLine(" D07.KIN, ")
            strSQL.AppendLine(" D07.ZEIOFF, ")
            strSQL.AppendLine(" D07.ZEI, ")
            strSQL.AppendLine(" D07.IKKATUZEI, ")
            strSQL.AppendLine(" D07.GENTANKA, ")
            strSQL.AppendLine(" D07.GEN_ZEIOFF, ")
            strSQL.AppendLine(" D07.NOUKI_YMD, ")
            strSQL.AppendLine(" D07.BIKOU, ")
            strSQL.AppendLine(" D07.BIKOU2, ")
            strSQL.AppendLine(" D07.CHECK_MK, ")
            ' Values from LEFT JOINed masters are wrapped in ISNULL, so a missing master row gives
            ' '' or 0 instead of DBNull, which the CType casts below would not accept.
            strSQL.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" ISNULL(M62.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" ISNULL(M52.HIN_NM, '') AS Hin_HIN_NM, ")
            strSQL.AppendLine(" ISNULL(M52.HIN_NM2, '') AS Hin_HIN_NM2, ")
            strSQL.AppendLine(" ISNULL(M52.KOUSEI_FL, 0) AS Hin_KOUSEI_FL, ")
            strSQL.AppendLine(" ISNULL(M52.LEAD_TIME, 0) AS Hin_LEAD_TIME, ")
            strSQL.AppendLine(" ISNULL(M52.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            strSQL.AppendLine(" ISNULL(M52.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            strSQL.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, 0) AS Hin_ZAIKO_YOUHI, ")
            strSQL.AppendLine(" ISNULL(M52.GENKA_HOU, 0) AS Hin_GENKA_HOU ")
            strSQL.AppendLine("FROM ")
            ' The header and body are INNER JOINed, so a body line whose header is missing returns
            ' nothing. All master tables are optional LEFT JOINs.
            strSQL.AppendLine(" D06_JYU_HD AS D06 ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
            strSQL.AppendLine("  (D06.KAISYA_CD = D07.KAISYA_CD AND ")
            strSQL.AppendLine("   D06.JDATA_NO = D07.JDATA_NO) ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("  (D07.KAISYA_CD = C06.KAISYA_CD AND ")
            strSQL.AppendLine("   D07.DENKU_CD = C06.DENKU_CD) ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("  (D07.KAISYA_CD = M50.KAISYA_CD AND ")
            strSQL.AppendLine("   D07.SOUKO_CD = M50.SOUKO_CD) ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("  (D07.KAISYA_CD = M62.KAISYA_CD AND ")
            strSQL.AppendLine("   D07.HIN_SYU_CD = M62.HIN_SYU_CD) ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            ' Unlike the other joins, the tax master is matched on the tax code alone, with no
            ' company code condition.
            strSQL.AppendLine("  (D07.KAZEI_CD = M01.KAZEI) ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("  (D07.KAISYA_CD = M52.KAISYA_CD AND ")
            strSQL.AppendLine("   D07.HIN_CD = M52.HIN_CD) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(strWhere)

            typData = New Data.DataSet

            '読込み結果設定
            udtError = gcnnMain.ExecuteAdapter(strSQL.ToString(), typData, "")
            ' A result of Inv returns 15 and leaves PO_ErrMsg empty. Any other non-OK result keeps
            ' -255 and sets a message for the caller to show.
            If udtError <> Com01Def.Com01Err.OK Then
                If udtError = Com01Def.Com01Err.Inv Then
                    Read_D07_JYU_BD = 15
                Else
                    PO_ErrMsg = "受注データボディの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ' Only the first row is read. If an OK result contained no rows, Rows(0) would throw,
            ' and the method would end in the Catch with -255 and the exception text.
            typDataRow = typData.Tables(0).Rows(0)
            ' D07 and D06 columns are not ISNULL-wrapped, so a DBNull in any of them makes its
            ' CType throw into the Catch. Codes are trimmed, while HIN_NM1, KIKAKU, TANKA_FL,
            ' G_TANKA_FL and the BIKOU fields keep their stored padding.
            PO_Struct.Hd_JDATA_NO = CType(typDataRow.Item("Hd_JDATA_NO"), Integer)
            PO_Struct.Hd_JYU_NO = CType(typDataRow.Item("Hd_JYU_NO"), String).Trim
            PO_Struct.Hd_CNTER = CType(typDataRow.Item("Hd_CNTER"), Integer)
            PO_Struct.JMEI_SEQ = CType(typDataRow.Item("JMEI_SEQ"), Integer)
            PO_Struct.LINE_NO = CType(typDataRow.Item("LINE_NO"), Integer)
            PO_Struct.DENKU_CD = CType(typDataRow.Item("DENKU_CD"), String).Trim
            PO_Struct.SYUKKA_FL = CType(typDataRow.Item("SYUKKA_FL"), Integer)
            PO_Struct.SOUKO_CD = CType(typDataRow.Item("SOUKO_CD"), String).Trim
            PO_Struct.HIN_CD = CType(typDataRow.Item("HIN_CD"), String).Trim
            PO_Struct.HIN_NM1 = CType(typDataRow.Item("HIN_NM1"), String)
            PO_Struct.KIKAKU = CType(typDataRow.Item("KIKAKU"), String)
            PO_Struct.HIN_SYU_CD = CType(typDataRow.Item("HIN_SYU_CD"), String).Trim
            PO_Struct.KAZEI_CD = CType(typDataRow.Item("KAZEI_CD"), String).Trim
            PO_Struct.ZEIRIT = CType(typDataRow.Item("ZEIRIT"), Integer)
            PO_Struct.TANKA_FL = CType(typDataRow.Item("TANKA_FL"), String)
            PO_Struct.G_TANKA_FL = CType(typDataRow.Item("G_TANKA_FL"), String)
            PO_Struct.IRI_SUR = CType(typDataRow.Item("IRI_SUR"), Decimal)
            PO_Struct.CASE_SUR = CType(typDataRow.Item("CASE_SUR"), Decimal)
            PO_Struct.TANI_JUR = CType(typDataRow.Item("TANI_JUR"), Decimal)
            PO_Struct.SUR = CType(typDataRow.Item("SUR"), Decimal)
            PO_Struct.TANI_NM = CType(typDataRow.Item("TANI_NM"), String).Trim
            PO_Struct.JUR = CType(typDataRow.Item("JUR"), Decimal)
            PO_Struct.TANKA = CType(typDataRow.Item("TANKA"), Decimal)
            PO_Struct.KIN = CType(typDataRow.Item("KIN"), Decimal)
            PO_Struct.ZEIOFF = CType(typDataRow.Item("ZEIOFF"), Decimal)
            PO_Struct.ZEI = CType(typDataRow.Item("ZEI"), Decimal)
            PO_Struct.IKKATUZEI = CType(typDataRow.Item("IKKATUZEI"), Decimal)
            PO_Struct.GENTANKA = CType(typDataRow.Item("GENTANKA"), Decimal)
            PO_Struct.GEN_ZEIOFF = CType(typDataRow.Item("GEN_ZEIOFF"), Decimal)
            PO_Struct.NOUKI_YMD = CType(typDataRow.Item("NOUKI_YMD"), String).Trim
            PO_Struct.BIKOU = CType(typDataRow.Item("BIKOU"), String)
            PO_Struct.BIKOU2 = CType(typDataRow.Item("BIKOU2"), String)
            PO_Struct.CHECK_MK = CType(typDataRow.Item("CHECK_MK"), Integer)
            PO_Struct.DENKU_RM = CType(typDataRow.Item("DENKU_RM"), String).Trim
            PO_Struct.SOUKO_RM = CType(typDataRow.Item("SOUKO_RM"), String).Trim
            PO_Struct.HIN_SYU_RM = CType(typDataRow.Item("HIN_SYU_RM"), String).Trim
            PO_Struct.HIN_SYU_BNR = CType(typDataRow.Item("HIN_SYU_BNR"), Integer)
            PO_Struct.KAZEI_RM = CType(typDataRow.Item("KAZEI_RM"), String).Trim
            PO_Struct.Hin_HIN_NM = CType(typDataRow.Item("Hin_HIN_NM"), String).Trim
            PO_Struct.Hin_HIN_NM2 = CType(typDataRow.Item("Hin_HIN_NM2"), String).Trim
            PO_Struct.Hin_KOUSEI_FL = CType(typDataRow.Item("Hin_KOUSEI_FL"), Integer)
            PO_Struct.Hin_LEAD_TIME = CType(typDataRow.Item("Hin_LEAD_TIME"), Integer)
            PO_Struct.Hin_TANI_JUR = CType(typDataRow.Item("Hin_TANI_JUR"), Decimal)
            PO_Struct.Hin_HIRI_SUR = CType(typDataRow.Item("Hin_HIRI_SUR"), Decimal)
            PO_Struct.Hin_ZAIKO_YOUHI = CType(typDataRow.Item("Hin_ZAIKO_YOUHI"), Integer)
            PO_Struct.Hin_GENKA_HOU = CType(typDataRow.Item("Hin_GENKA_HOU"), Integer)

            '終了処理
            Read_D07_JYU_BD = 0

            '例外エラー時
        Catch ex As Exception
            ' The exception text goes to PO_ErrMsg rather than a message box, so the caller
            ' decides how to show it. The return value stays -255.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & .GetMethod().ReflectedType.ToString & vbCrLf _
                          & .GetMethod().Name
            End With
        Finally
            '各オブジェクト破棄
            Try
                ' The DataSet is disposed on every exit path. The inner Try discards any error
                ' raised while disposing, so cleanup cannot replace the result or message already
                ' set.
                If Not typData Is Nothing Then
                    typData.Dispose()
                    typData = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function


    '******************************************************************************
    '機能　：　構成品マスタ、商品マスタ、倉庫マスタを読み込む
    '入力　：　PI_KanseihinCd:完成品コード
    '　　　　　PI_JDataNo:受注データNo
    '　　　　　PI_JyuNo:受注番号
    '　　　　　PI_JMeiSeq:受注明細SEQ
    '　　　　　PI_PrdSur:生産数量
    '出力　：　PO_BdLst：データ取得した明細行リスト
    '　　　　　PO_ErrMsg：呼出元でMsgBox出すエラーメッセージ
    '******************************************************************************
    Private Function Read_M52_HIN_Buzai(ByVal PI_KanseihinCd As String,
                                        ByVal PI_JDataNo As Integer,
                                        ByVal PI_JyuNo As String,
                                        ByVal PI_JMeiSeq As Integer,
                                        ByVal PI_PrdSur As Decimal,
                                        ByRef PO_BdLst As List(Of ProductionSlipStore.ProductionDetail),
                                        ByRef PO_ErrMsg As String) As Integer

        '戻り値初期化
        Read_M52_HIN_Buzai = -255

        'ローカル変数の宣言
        Dim udtError As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim dsTarget As DataSet = Nothing
        Dim typBuzai As ProductionSlipStore.ProductionDetail = Nothing
        Dim index As Integer
        ' A running counter gives the built lines consecutive numbers from 1, regardless of the
        ' LINE_NO values stored in M59B.
        Dim intLineNo As Integer = 0

        ' PO_BdLst must already exist when this is called. Calling Clear on Nothing would throw,
        ' ending in the Catch with -255.
        Try

            'パラメータ初期化
            PO_BdLst.Clear()
            PO_ErrMsg = ""

            ' This looks up the "A11" entry of m_DenkuPrdAll once. Its DENKU_RM and TANKA_FUGO are
            ' applied to every component line, so the literal here must match the DENKU_CD
            ' assigned in the loop.
            index = FK07.FK07_GetDenkuIdx(m_DenkuPrdAll, "A11")

            '取得条件を作成
            sbSQL.Length = 0
            ' The component's code, quantities and weight are aliased with M59B_ because M52.*
            ' also returns columns with the same names, such as HIN_CD. The loop reads the M59B_
            ' values for the per-unit composition and the bare names for item master data.
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" M59B.HIN_CD AS M59B_HIN_CD, ") '構成数の登録されているコード
            sbSQL.AppendLine(" M59B.IRI_SUR AS M59B_IRI_SUR, ")
            sbSQL.AppendLine(" M59B.CASE_SUR AS M59B_CASE_SUR, ")
            sbSQL.AppendLine(" M59B.SUR AS M59B_SUR, ")
            sbSQL.AppendLine(" M59B.JUR AS M59B_JUR, ")
            sbSQL.AppendLine(" M52.*, ")
            sbSQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sbSQL.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sbSQL.AppendLine(" ISNULL(M62.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            sbSQL.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M59_KOUSEI_BD AS M59B ")
            sbSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            sbSQL.AppendLine("  (M59B.KAISYA_CD = M52.KAISYA_CD AND ")
            sbSQL.AppendLine("   M59B.HIN_CD = M52.HIN_CD) ")
            sbSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sbSQL.AppendLine("  (M52.KAISYA_CD = M50.KAISYA_CD AND ")
            sbSQL.AppendLine("   M52.SOUKO_CD = M50.SOUKO_CD) ")
            sbSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sbSQL.AppendLine("  (M52.KAISYA_CD = M62.KAISYA_CD AND ")
            ' The category name is joined through the item's HIN_SYU_CD_PRD, not HIN_SYU_CD, and
            ' that same column fills HIN_SYU_CD on each line.
            sbSQL.AppendLine("   M52.HIN_SYU_CD_PRD = M62.HIN_SYU_CD) ")
            sbSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
            sbSQL.AppendLine("  (M52.KAISYA_CD = M42.KAISYA_CD AND ")
            sbSQL.AppendLine("   M52.SIRSK_CD = M42.SIRSK_CD) ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" M59B.KANSEIHIN_CD = '" & Replace(PI_KanseihinCd, "'", "''") & "' AND ")
            sbSQL.AppendLine(" M59B.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            sbSQL.AppendLine("ORDER BY ")
            sbSQL.AppendLine(" M59B.LINE_NO ")

            dsTarget = New Data.DataSet

            '読込み結果設定
            udtError = gcnnMain.ExecuteAdapter(sbSQL.ToString(), dsTarget, "")
            ' Error handling follows Read_D07_JYU_BD: Inv returns 15 with no message, and any
            ' other failure returns -255 with a message.
            If udtError <> Com01Def.Com01Err.OK Then
                If udtError = Com01Def.Com01Err.Inv Then
                    Read_M52_HIN_Buzai = 15
                Else
                    PO_ErrMsg = "構成品マスタ、商品マスタの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            '該当するデータ行分ループしデータリストに追加
            For intRow As Integer = 0 To dsTarget.Tables(0).Rows.Count - 1
                ' If the result has no rows, the loop does not run and PO_BdLst stays empty.
                With dsTarget.Tables(0).Rows(intRow)

                    intLineNo += 1

                    'createクラスの初期化
                    typBuzai.Initialize()

                    ' Fields that do not come from the masters are set to fixed values: MEI_SEQ 0,
                    ' no tax code, and empty remarks and date fields. The order keys come from the
                    ' caller's PI_ arguments.
                    typBuzai.MEI_SEQ = 0
                    typBuzai.LINE_NO = intLineNo
                    ' This must stay the same code looked up into index above, because DENKU_RM
                    ' and, later, the price sign are read from that entry.
                    typBuzai.DENKU_CD = "A11"
                    typBuzai.DENKU_RM = m_DenkuPrdAll(index).DENKU_RM
                    typBuzai.JDATA_NO = PI_JDataNo
                    typBuzai.JYU_NO = PI_JyuNo
                    typBuzai.JMEI_SEQ = PI_JMeiSeq
                    typBuzai.SOUKO_CD = CType(.Item("SOUKO_CD"), String).Trim
                    typBuzai.SOUKO_RM = CType(.Item("SOUKO_RM"), String).Trim
                    typBuzai.HIN_CD = CType(.Item("M59B_HIN_CD"), String).Trim     '構成数の登録されているコード
                    typBuzai.HIN_NM1 = CType(.Item("HIN_NM"), String)
                    typBuzai.KIKAKU = CType(.Item("HIN_NM2"), String)
                    typBuzai.HIN_SYU_CD = CType(.Item("HIN_SYU_CD_PRD"), String).Trim
                    typBuzai.HIN_SYU_RM = CType(.Item("HIN_SYU_RM"), String).Trim
                    typBuzai.HIN_SYU_BNR = CType(.Item("HIN_SYU_BNR"), Integer)
                    typBuzai.KAZEI_CD = ""
                    typBuzai.G_TANKA_FL = CType(.Item("G_TANKA_FL"), String)
                    typBuzai.KOUSEI_SUR = CType(.Item("M59B_SUR"), Decimal)        '構成品の数量
                    typBuzai.KOUSEI_JUR = CType(.Item("M59B_JUR"), Decimal)        '構成品の重量
                    typBuzai.TANI_NM = CType(.Item("TANI_NM"), String).Trim

                    typBuzai.BIKOU = ""
                    typBuzai.BIKOU2 = ""
                    typBuzai.CHECK_MK = 0
                    typBuzai.TRK_YMD = ""
                    typBuzai.MNT_YMD = ""
                    typBuzai.CHG_YMD = ""
                    typBuzai.INPMAN = ""
                    typBuzai.CNTER = 0
                    ' The item master columns are cast straight to the genm enums with no ISNULL.
                    ' The INNER JOIN guarantees an M52 row exists, but a DBNull in any of these
                    ' columns would throw into the Catch.
                    typBuzai.Hin_LOT_FL = CType(.Item("LOT_FL"), genmLotFl)
                    typBuzai.Hin_KAZEI_SIRCD = CType(.Item("KAZEI_SIRCD"), String).Trim
                    typBuzai.Hin_TANI_JUR = CType(.Item("TANI_JUR"), Decimal)
                    typBuzai.Hin_HIRI_SUR = CType(.Item("HIRI_SUR"), Decimal)
                    typBuzai.Hin_ZAIKO_YOUHI = CType(.Item("ZAIKO_YOUHI"), genmZaikoYouhi)
                    typBuzai.Hin_GENKA_HOU = CType(.Item("GENKA_HOU"), genmGenkaHou)
                    typBuzai.Hin_KNG_HSU_FL = CType(.Item("KNG_HSU_FL"), genmKngHsuFl)

                    '数量の計算
                    AutoCalc_Sur(PI_PrdSur, typBuzai.KOUSEI_SUR, typBuzai.SUR)

                    '重量の計算
                    AutoCalc_Jur(PI_PrdSur, typBuzai.KOUSEI_JUR, typBuzai.JUR)

                    '単価の計算
                    With typBuzai
                        ' SUR and JUR have just been filled by AutoCalc_Sur and AutoCalc_Jur from
                        ' PI_PrdSur and the component's quantity and weight. AutoCalc_Kin below
                        ' needs them, so keep this order. After this block the price's sign is
                        ' replaced by TANKA_FUGO of the A11 entry: a price of -120 becomes 120
                        ' with TANKA_FUGO 1 and -120 with -1.
                        If .Hin_LOT_FL = genmLotFl.Lot Then     'ロット品
                            '単価計算しない
                            .TANKA = 0
                        Else
                            ' A GENKA_HOU value not listed here sets no price, leaving TANKA as
                            ' Initialize left it before the sign step.
                            Select Case .Hin_GENKA_HOU      '原価方法
                                Case genmGenkaHou.StandardCost '標準原価マスタ
                                    If .G_TANKA_FL = "K" Then
                                        ' The row is indexed again through dsTarget because the
                                        ' inner With typBuzai hides the outer With on the data
                                        ' row. When G_TANKA_FL is "K", the *_JUR_TNK_NUKI column
                                        ' is used; otherwise the *_TNK_NUKI column is.
                                        .TANKA = CType(dsTarget.Tables(0).Rows(intRow).Item("HGEN_JUR_TNK_NUKI"), Decimal)
                                    Else
                                        .TANKA = CType(dsTarget.Tables(0).Rows(intRow).Item("HGEN_TNK_NUKI"), Decimal)
                                    End If

                                ' These three cost methods all take their price from the ZAIKO_
                                ' columns, chosen by G_TANKA_FL in the same way as the standard
                                ' cost case.
                                Case genmGenkaHou.LastSir,
                                         genmGenkaHou.SoukoMovingAvg,
                                         genmGenkaHou.MonthAvg

                                    If .G_TANKA_FL = "K" Then
                                        .TANKA = CType(dsTarget.Tables(0).Rows(intRow).Item("ZAIKO_JUR_TNK_NUKI"), Decimal)
                                    Else
                                        .TANKA = CType(dsTarget.Tables(0).Rows(intRow).Item("ZAIKO_TNK_NUKI"), Decimal)
                                    End If
                            End Select
                        End If
                    End With

                    '単価、符号を修正
                    typBuzai.TANKA = System.Math.Abs(typBuzai.TANKA) * m_DenkuPrdAll(index).TANKA_FUGO

                    '金額
                    AutoCalc_Kin(typBuzai.SUR, typBuzai.JUR, typBuzai.G_TANKA_FL, typBuzai.TANKA, typBuzai.Hin_KNG_HSU_FL, typBuzai.KIN)

                    ' The line is added only after the amount is calculated. The same typBuzai is
                    ' reused, and Initialize resets it at the start of the next pass.
                    PO_BdLst.Add(typBuzai)

                End With
            Next

            '終了処理
            Read_M52_HIN_Buzai = 0

            '例外エラー時
        Catch ex As Exception
            ' As in Read_D07_JYU_BD, the exception text and method name are returned through
            ' PO_ErrMsg. The return value stays -255, and PO_BdLst may already hold the lines
            ' built before the failure.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & .GetMethod().ReflectedType.ToString & vbCrLf _
                          & .GetMethod().Name
            End With
        Finally
            '各オブジェクト破棄
            Try
                ' The DataSet is disposed whether or not an error occurred, and any error raised
                ' while disposing is discarded.
                If Not dsTarget Is Nothing Then
                    dsTarget.Dispose()
                    dsTarget = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

#End Region

End Class
