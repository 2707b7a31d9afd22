' Builds lookup dialogs and loads one order-line record for the sales entry form.
' ShowSansyoForDenNo and ShowSansyoForJyuNo turn a list of sales or order headers into a column
' layout and a row list, pass both to FK05.ShowSansyo, and report the picked row through
' PO_SelIdx. Read_D07_JYU_BD_Misyukka builds a single SQL statement for one order body line. The
' statement joins that line to its header, to several masters and to a per-line shipment total,
' then copies the first result row into a typMeiJLineNoInput. All three return 0 on success and
' -255 on error. The reader also returns 15 when the query call reports Com01Err.Inv. They depend
' on class state set elsewhere: gstrKaiCd, gcnnMain and C_GAMEN_NAME.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

	'***********************************************************************************
	'   変数宣言
	'***********************************************************************************
	'----------------------------
	'    定数
	'----------------------------

	'****************************************************************************************************
	'　関数名：Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of CLS_D11_Uri.gtypUriHd), ByRef PO_SelIdx As Integer) As Integer
	'　機能：参照画面を表示する
	'　戻値：0:正常終了　-255:エラー
	'　機能説明：参照画面を表示する
	'　備考：
	'****************************************************************************************************
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of CLS_D11_Uri.gtypUriHd), ByRef PO_SelIdx As Integer) As Integer      'V1.16 参照画面特性対応
		Const THIS_FUNCTION_NAME As String = "Private Function ShowSansyoForDenNo() As Integer"
		' The result starts at -255 and becomes 0 only after the dialog call succeeds, so every
		' early exit or exception reports failure.
		Dim rtn As Integer = -255
		' Only the Catch block fills this, so a non-empty value in Finally means an exception
		' occurred.
		Dim errMsg As String = ""

        Dim ColStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim Datas As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        ' One row buffer serves the whole loop; Initialize resets it before each header is copied
        ' in.
        Dim dat As FK05.gtypFK05Data = New FK05.gtypFK05Data
        Try
            ' The selected index is cleared first, so the caller sees 0 if the method fails before
            ' the dialog returns one.
            PO_SelIdx = 0
            ColStyles.Initialize()
            '参照画面タイトル名称設定         'V1.16 参照画面特性対応
            ColStyles.FrozenColCnt = 3                 '固定するカラムの数

            ' FrozenColCnt 3 pins Col_0 through Col_2 (data No, slip No, sales date). Col_0 is
            ' given zero pixels of width here, so the data number takes no screen space while its
            ' value still fills Fld_0 on every row.
            With ColStyles.Col_0
                .Title = "データNo"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0             '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_1
                .Title = "伝票No"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_2
                .Title = "売上日"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_3
                .Title = "計上"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_4
                .Title = "受注No"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_5
                .Title = "件名"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_6
                .Title = "得意先名１"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_7
                .Title = "納入先名１"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_8
                .Title = "担当者略名"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With

            ' Each Fld_n fills the column described by Col_n, so a column added or moved above
            ' must be matched by the field assignments below.
            With Datas
                .Clear()
                ' An empty input list skips the loop, and the dialog is shown with no rows.
                For ii As Integer = 0 To PI_DataLst.Count - 1
                    'KEY項目以外を取得
                    dat.Initialize()
                    ' The numeric data and slip numbers are turned into strings with CStr because
                    ' the dialog's fields are text.
                    dat.Fld_0 = CStr(PI_DataLst(ii).DATA_NO)
                    dat.Fld_1 = CStr(PI_DataLst(ii).DEN_NO)    '伝票No
                    dat.Fld_2 = PI_DataLst(ii).DEN_YMD
                    ' Only an 8-character date is reformatted with slashes by ToYMDFormat; a value
                    ' of any other length is shown exactly as stored.
                    If dat.Fld_2.Length = 8 Then
                        dat.Fld_2 = ToYMDFormat(dat.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)       '売上日
                    End If
                    ' The posting flag becomes a filled square when it equals genmKeijoFl.Sumi and
                    ' an empty square for any other value, so the column reads as a checkbox.
                    If PI_DataLst(ii).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then                 '計上
                        dat.Fld_3 = "■"
                    Else
                        dat.Fld_3 = "□"
                    End If
                    dat.Fld_4 = PI_DataLst(ii).JYU_NO           '受注No
                    dat.Fld_5 = PI_DataLst(ii).KENMEI           '件名
                    dat.Fld_6 = PI_DataLst(ii).TOKSK_NM1        '得意先名１
                    dat.Fld_7 = PI_DataLst(ii).NOUNYU_NM1       '納入先名１
                    dat.Fld_8 = PI_DataLst(ii).TAN_RM           '担当者略名

                    .Add(dat)
                Next

            End With

            ' "伝票No" is passed as the dialog caption. A non-zero result leaves through Exit Try
            ' with rtn still -255 and errMsg empty, so no message box appears and the caller gets
            ' -255 without an explanation.
            If FK05.ShowSansyo(Me, "伝票No", ColStyles, Datas, PO_SelIdx) <> 0 Then
                Exit Try
            End If
            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace created inside the handler is this method, so the message
            ' shows the exception text, a blank line, then the declaring type and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf _
                            + st.GetMethod().ReflectedType.ToString + Chr(13) + Chr(10) _
                            + st.GetMethod().Name
        Finally
            ' A message box appears only when an exception filled errMsg; a non-zero return from
            ' the dialog stays silent.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The function name is assigned instead of using Return, so this one exit point carries
        ' whichever code rtn holds.
        ShowSansyoForDenNo = rtn
    End Function

    '****************************************************************************************************
    '　関数名：Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd), ByRef PO_SelIdx As Integer) As Integer
    '　機能：参照画面を表示する
    '　戻値：0:正常終了　-255:エラー
    '　機能説明：参照画面を表示する
    '　備考：
    '****************************************************************************************************
    Private Function ShowSansyoForJyuNo(ByVal PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd), ByRef PO_SelIdx As Integer) As Integer      'V1.16 参照画面特性対応
        Const THIS_FUNCTION_NAME As String = "Private Function ShowSansyoForJyuNo() As Integer"
        ' Same flow as ShowSansyoForDenNo, but it takes order headers: eight columns, no posting
        ' mark, and two date fields that get slash formatting.
        Dim rtn As Integer = -255
        Dim errMsg As String = ""

        Dim ColStyles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim Datas As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim dat As FK05.gtypFK05Data = New FK05.gtypFK05Data
        Try
            PO_SelIdx = 0
            ColStyles.Initialize()
            '参照画面タイトル名称設定         'V1.16 参照画面特性対応
            ColStyles.FrozenColCnt = 3                 '固定するカラムの数

            ' Unlike the slip dialog, the data-number column here is 70 pixels wide, so the frozen
            ' block holds a visible data No, the order No and the order date.
            With ColStyles.Col_0
                .Title = "データNo"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70             '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_1
                .Title = "受注No"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_2
                .Title = "受注日"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_3
                .Title = "件名"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_4
                .Title = "納期"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_5
                .Title = "得意先略名"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_6
                .Title = "納入先名１"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With
            With ColStyles.Col_7
                .Title = "担当者略名"        '参照画面タイトル
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80                 '幅（ピクセル数）
                .Visible = True                 '列を表示する場合、True
            End With

            With Datas
                .Clear()
                For ii As Integer = 0 To PI_DataLst.Count - 1
                    'KEY項目以外を取得
                    dat.Initialize()
                    ' The order header's JDATA_NO fills the data-number column; the order number
                    ' is already a string and is copied as is.
                    dat.Fld_0 = CStr(PI_DataLst(ii).JDATA_NO)
                    dat.Fld_1 = PI_DataLst(ii).JYU_NO           '受注No
                    dat.Fld_2 = PI_DataLst(ii).DEN_YMD
                    If dat.Fld_2.Length = 8 Then
                        dat.Fld_2 = ToYMDFormat(dat.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)       '受注日
                    End If
                    dat.Fld_3 = PI_DataLst(ii).KENMEI           '件名
                    ' The delivery date follows the same rule as the order date: it is
                    ' slash-formatted only when exactly 8 characters long.
                    dat.Fld_4 = PI_DataLst(ii).NOUKI_YMD        '納期
                    If dat.Fld_4.Length = 8 Then
                        dat.Fld_4 = ToYMDFormat(dat.Fld_4, FORMAT_DATE_TYPE.SLASH_YMD)       '納期
                    End If
                    dat.Fld_5 = PI_DataLst(ii).TOKSK_RM         '得意先略名
                    dat.Fld_6 = PI_DataLst(ii).NOUNYU_NM1       '納入先名１
                    dat.Fld_7 = PI_DataLst(ii).TAN_RM           '担当者略名

                    .Add(dat)
                Next

            End With

            ' "受注No" is the dialog caption. Failure here behaves as in the slip version: rtn stays
            ' -255 and no message is shown.
            If FK05.ShowSansyo(Me, "受注No", ColStyles, Datas, PO_SelIdx) <> 0 Then
                Exit Try
            End If
            rtn = 0

        Catch ex As Exception
            ' Builds the same exception text as the slip dialog: exception message, blank line,
            ' type and method name of this frame.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf _
                            + st.GetMethod().ReflectedType.ToString + Chr(13) + Chr(10) _
                            + st.GetMethod().Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowSansyoForJyuNo = rtn
    End Function


    '****************************************************************************************************
    '　関数名：Private Function Read_D07_JYU_BD_Misyukka() As integer
    '　機能：指定した出荷フラグが立っていないレコードの情報を取得する関数
    '　戻値：0:正常終了　15:該当なし　-255:エラー
    '　機能説明：指定した出荷フラグが立っていないレコードの情報を取得する関数
    '　備考：
    '****************************************************************************************************
    Private Function Read_D07_JYU_BD_Misyukka(ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer, _
                                         ByRef PO_Struct As typMeiJLineNoInput, _
                                         ByRef PO_ErrMsg As String _
                                         ) As Integer
        Const THIS_FUNCTION_NAME As String = "Private Function Read_D07_JYU_BD_Misyukka() As integer"
        ' Stays -255 unless the row is mapped (0) or the query call reports Com01Err.Inv (15).
        Dim rtn As Integer = -255

        Dim ret As Com01Def.Com01Err
        Dim SQL As New StringBuilder()
        Dim WhereStr1 As String
        Dim rs As DataSet = Nothing

        Try
            ' The outputs are reset first, so on the 15 and -255 paths the caller receives an
            ' initialized structure. On the 15 path the error text is also empty.
            PO_Struct.Initialize()
            PO_ErrMsg = ""
            '****** Where条件準備（読み込む条件）
            '''''' D06,D07共通
            SQL.Length = 0
            ' The integer keys are joined in as plain numbers. Every condition except the last
            ' ends in AND, so the finished fragment is one valid conjunction.
            SQL.AppendLine(" D06.JDATA_NO = " & PI_JDataNo & " AND ")
            SQL.AppendLine(" D07.JMEI_SEQ = " & PI_JMeiSeq & " AND ")
            ' Only body lines whose DENKU_CD is one of these nine codes qualify.
            SQL.AppendLine(" D07.DENKU_CD IN ('410', '420', '430', '412', '422', '432', '413', '423', '433') AND ")
            ' Lines with SYUKKA_FL equal to 1 are excluded, so the query can only find a line
            ' whose flag is any other value.
            SQL.AppendLine(" D07.SYUKKA_FL <> 1 AND ")      '出荷フラグが完納でない場合
            ' The company code is embedded as a quoted literal, and doubling each single quote
            ' keeps that literal intact when the code contains an apostrophe.
            SQL.AppendLine(" D06.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' The filter is kept as a string because it is placed twice in the statement, inside
            ' the shipment subquery and in the outer WHERE. The builder is then cleared and reused
            ' for the full SELECT.
            WhereStr1 = SQL.ToString

            '****** SQL文生成
            SQL.Length = 0
            ' Header columns take an Hd_ prefix, and joined columns take aliases such as Sou_ and
            ' Hin_, so the row mapping below reads each value by a unique name.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" D06.JDATA_NO AS Hd_JDATA_NO, ")
            SQL.AppendLine(" D06.JYU_NO AS Hd_JYU_NO, ")
            SQL.AppendLine(" D06.CNTER AS Hd_CNTER, ")
            SQL.AppendLine(" D07.JMEI_SEQ, ")
            SQL.AppendLine(" D07.LINE_NO, ")
            SQL.AppendLine(" D07.DENKU_CD, ")
            SQL.AppendLine(" D07.SYUKKA_FL, ")
            SQL.AppendLine(" D07.SOUKO_CD, ")
            SQL.AppendLine(" D07.HIN_CD, ")
            SQL.AppendLine(" D07.LOT_RENBAN, ")
            SQL.AppendLine(" D07.LOT_NO, ")
            SQL.AppendLine(" D07.SELL_BY_YMD, ")
            SQL.AppendLine(" D07.HIN_NM1, ")
            SQL.AppendLine(" D07.KIKAKU, ")
            SQL.AppendLine(" D07.HIN_SYU_CD, ")
            SQL.AppendLine(" D07.KAZEI_CD, ")
            SQL.AppendLine(" D07.ZEIRIT, ")
            SQL.AppendLine(" D07.G_TANKA_FL, ")
            SQL.AppendLine(" D07.TANKA_FL, ")
            SQL.AppendLine(" D07.IRI_SUR, ")
            SQL.AppendLine(" D07.CASE_SUR, ")
            SQL.AppendLine(" D07.TANI_JUR, ")
            SQL.AppendLine(" D07.SUR, ")
            SQL.AppendLine(" D07.TANI_NM, ")
            SQL.AppendLine(" D07.JUR, ")
            SQL.AppendLine(" D07.TANKA, ")
            SQL.AppendLine(" D07.KIN, ")
            SQL.AppendLine(" D07.ZEIOFF, ")
            SQL.AppendLine(" D07.ZEI, ")
            SQL.AppendLine(" D07.IKKATUZEI, ")
            SQL.AppendLine(" D07.GENTANKA, ")
            SQL.AppendLine(" D07.GEN_ZEIOFF, ")
            SQL.AppendLine(" D07.GAI_TANKA, ")
            SQL.AppendLine(" D07.GAI_KIN, ")
            SQL.AppendLine(" D07.BIKOU, ")
            SQL.AppendLine(" D07.BIKOU2, ")
            SQL.AppendLine(" D07.CHECK_MK, ")
            '----(ここから結合情報項目)----
            '----電区分マスタ-------
            SQL.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
            '----倉庫マスタ-------
            SQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            ' Every column from a LEFT JOINed source is wrapped in ISNULL with '' or 0. When no
            ' master or shipment row matches, the CType conversions below then receive a value
            ' instead of DBNull and do not throw.
            SQL.AppendLine(" ISNULL(M50.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")
            '----品種マスタ-------
            SQL.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            SQL.AppendLine(" ISNULL(M62.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            '----課税区分マスタ-------
            SQL.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")
            '----各種データ-------
            '「集計：受注・出荷履歴書(指定された出荷No以外)」テーブル
            SQL.AppendLine(" ISNULL(D08_G.SyukkaCnt, 0) AS SyukkaCnt, ")
            ' These totals come from the grouped subquery aliased D08_G, one row per company, data
            ' No and line sequence.
            SQL.AppendLine(" ISNULL(D08_G.SyukkaSur, 0) AS SyukkaSur, ")
            SQL.AppendLine(" ISNULL(D08_G.SyukkaJur, 0) AS SyukkaJur, ")
            SQL.AppendLine(" ISNULL(D08_G.SyukkaKin, 0) AS SyukkaKin, ")
            '----品マスタ-------
            SQL.AppendLine(" ISNULL(M52.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            SQL.AppendLine(" ISNULL(M52.LOT_FL, 0) AS Hin_LOT_FL, ")
            SQL.AppendLine(" ISNULL(M52.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            SQL.AppendLine(" ISNULL(M52.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            SQL.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")   'M52[品マスタ].HGEN_TNK_NUKI：品原単価
            SQL.AppendLine(" ISNULL(M52.ZAIKO_TNK_NUKI, 0) AS Hin_ZAIKO_TNK_NUKI, ") 'M52[品マスタ].ZAIKO_TNK_NUKI：在庫単価（品）※Not Null
            SQL.AppendLine(" ISNULL(M52.ZAIKO_JUR_TNK_NUKI, 0) AS Hin_ZAIKO_JUR_TNK_NUKI, ") 'V1.16 M52.ZAIKO_JUR_TNK_NUKI：在庫重量単価（品）
            SQL.AppendLine(" ISNULL(M52.LEAD_TIME, 0) AS Hin_LEAD_TIME, ")           'M52[品マスタ].LEAD_TIME：LEADタイム（品）
            SQL.AppendLine(" ISNULL(M52.TANI_JUR, 0) AS Hin_TANI_JUR, ")             'M52[品マスタ].TANI_JUR：単位重量（品）
            SQL.AppendLine(" ISNULL(M52.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")             'M52[品マスタ].HIRI_SUR：秘匿数量（品）
            SQL.AppendLine(" ISNULL(M52.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")             '重量単位名
            SQL.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, 0) AS Hin_ZAIKO_YOUHI, ")
            ' The last column in the list has no trailing comma, so anything added after it must
            ' add one.
            SQL.AppendLine(" ISNULL(M52.GENKA_HOU, 0) AS Hin_GENKA_HOU ")  'V1.14
            '----(ここまで結合情報項目)----
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D06_JYU_HD AS D06 ")
            ' The inner join requires the header and body to share company and data No; a line
            ' without its header is never returned.
            SQL.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
            SQL.AppendLine("  (D06.KAISYA_CD = D07.KAISYA_CD AND ")
            SQL.AppendLine("   D06.JDATA_NO = D07.JDATA_NO) ")
            '----電区分マスタ-------
            SQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            ' Each master join matches on company code plus the line's code, so a missing master
            ' row only blanks its columns and never drops the line.
            SQL.AppendLine("  (D07.KAISYA_CD = C06.KAISYA_CD AND ")
            SQL.AppendLine("   D07.DENKU_CD = C06.DENKU_CD) ")
            '----倉庫マスタ-------
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            SQL.AppendLine("  (D07.KAISYA_CD = M50.KAISYA_CD AND ")
            SQL.AppendLine("   D07.SOUKO_CD = M50.SOUKO_CD) ")
            '----品種マスタ-------
            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            SQL.AppendLine("  (D07.KAISYA_CD = M62.KAISYA_CD AND ")
            SQL.AppendLine("   D07.HIN_SYU_CD = M62.HIN_SYU_CD) ")
            '----課税区分マスタ-------
            SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            ' The tax master is joined on the tax code alone, with no company condition.
            SQL.AppendLine("  (D07.KAZEI_CD = M01.KAZEI) ")
            ' A derived table totals shipment history per order line and is LEFT JOINed, so a line
            ' with no D08 rows still returns, with count and sums of 0.
            SQL.AppendLine(" LEFT JOIN ")
            SQL.AppendLine("  (")
            SQL.AppendLine()
            ' The SQL comment sits on its own line, and AppendLine ends it, so the double-dash
            ' does not swallow the SELECT that follows.
            SQL.AppendLine("--- 受注出荷履歴_集計 ")
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" D07.KAISYA_CD, D07.JDATA_NO, D07.JMEI_SEQ, ")
            ' Example: two D08 rows for the line with URI_SUR 3 and 5 give SyukkaCnt 2 and
            ' SyukkaSur 8. The weight and amount sums work the same way.
            SQL.AppendLine(" COUNT(D08.SYUKKA_NO) AS SyukkaCnt, ")
            SQL.AppendLine(" SUM(D08.URI_SUR) AS SyukkaSur, ")
            SQL.AppendLine(" SUM(D08.URI_JUR) AS SyukkaJur, ")
            SQL.AppendLine(" SUM(D08.URI_KIN) AS SyukkaKin ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D06_JYU_HD AS D06 ")
            SQL.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
            SQL.AppendLine("  (D06.KAISYA_CD = D07.KAISYA_CD AND ")
            SQL.AppendLine("   D06.JDATA_NO = D07.JDATA_NO) ")
            SQL.AppendLine(" INNER JOIN D08_JYU_SYUKKA AS D08 ON ")
            SQL.AppendLine("  (D07.KAISYA_CD = D08.KAISYA_CD AND ")
            SQL.AppendLine("   D07.JDATA_NO = D08.JDATA_NO AND ")
            SQL.AppendLine("   D07.JMEI_SEQ = D08.JMEI_SEQ) ")
            SQL.AppendLine("WHERE ")
            ' The same filter applies inside the subquery, so only D08 rows of the one requested
            ' line that passes the flag and code checks are totalled. No shipment number is
            ' excluded.
            SQL.AppendLine(WhereStr1)
            SQL.AppendLine("GROUP BY ")
            ' Grouping by company, data No and line sequence, with the filter fixing all three,
            ' yields at most one total row.
            SQL.AppendLine(" D07.KAISYA_CD, D07.JDATA_NO, D07.JMEI_SEQ ")
            SQL.AppendLine()
            ' The subquery rejoins on the same three keys it was grouped by, so each body line
            ' matches its own total or none.
            SQL.AppendLine("  ) AS D08_G ON ")
            SQL.AppendLine("  (D07.KAISYA_CD = D08_G.KAISYA_CD AND ")
            SQL.AppendLine("   D07.JDATA_NO = D08_G.JDATA_NO AND ")
            SQL.AppendLine("   D07.JMEI_SEQ = D08_G.JMEI_SEQ) ")
            SQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            SQL.AppendLine("  (D07.KAISYA_CD = M52.KAISYA_CD AND ")
            SQL.AppendLine("   D07.HIN_CD = M52.HIN_CD) ")
            SQL.AppendLine("WHERE ")
            ' The outer WHERE repeats the filter, so the result has at most the one requested
            ' line.
            SQL.AppendLine(WhereStr1)

            rs = New DataSet()
            ' ExecuteAdapter fills rs from the statement. Its result code decides the outcome, and
            ' only 0 leads to reading the row.
            ret = gcnnMain.ExecuteAdapter(SQL.ToString, rs, "")
            If ret <> 0 Then
                ' Com01Err.Inv is mapped to 15 with no error text; any other non-zero code sets
                ' the message and leaves rtn at -255.
                If ret = Com01Def.Com01Err.Inv Then
                    rtn = 15
                    GoTo proc_exit
                Else
                    PO_ErrMsg = "受注データボディの読み込みに失敗しました。"
                    GoTo proc_exit
                End If
            End If

            ' Only the first row is read, and success is judged from the result code alone.
            With rs.Tables(0).Rows(0)

                ' Header and body columns are not wrapped in ISNULL, so a NULL in any of them
                ' raises an exception here and is reported through PO_ErrMsg.
                PO_Struct.Hd_JDATA_NO = CType(.Item("Hd_JDATA_NO"), Integer)        'データNo
                PO_Struct.Hd_JYU_NO = CType(.Item("Hd_JYU_NO"), String).Trim      '受注No
                PO_Struct.Hd_CNTER = CType(.Item("Hd_CNTER"), Integer)            'カウンタ
                PO_Struct.JMEI_SEQ = CType(.Item("JMEI_SEQ"), Integer)            '受注明細Ｓｅｑ
                PO_Struct.LINE_NO = CType(.Item("LINE_NO"), Integer)              '行No
                PO_Struct.DENKU_CD = CType(.Item("DENKU_CD"), String).Trim        '電区分
                PO_Struct.SYUKKA_FL = CType(.Item("SYUKKA_FL"), Integer)           '出荷Ｆ
                PO_Struct.SOUKO_CD = CType(.Item("SOUKO_CD"), String).Trim        '倉庫
                PO_Struct.HIN_CD = CType(.Item("HIN_CD"), String).Trim            '品
                PO_Struct.LOT_RENBAN = CType(.Item("LOT_RENBAN"), Integer)        'ロット連番
                ' LOT_NO, HIN_NM1, KIKAKU, the two tax-flag strings and both remarks are copied
                ' untrimmed, keeping any padding. Most other strings are trimmed.
                PO_Struct.LOT_NO = CType(.Item("LOT_NO"), String)                 'ロットNo
                PO_Struct.SELL_BY_YMD = CType(.Item("SELL_BY_YMD"), String).Trim  '賞味期限
                PO_Struct.HIN_NM1 = CType(.Item("HIN_NM1"), String)               '品名１
                PO_Struct.KIKAKU = CType(.Item("KIKAKU"), String)                 '規格
                PO_Struct.HIN_SYU_CD = CType(.Item("HIN_SYU_CD"), String).Trim    '品種

                '課税データ
                PO_Struct.KAZEI_CD = CType(.Item("KAZEI_CD"), String).Trim        '課税区分
                PO_Struct.ZEIRIT = CType(.Item("ZEIRIT"), Integer)                '税率
                '単価数量データ
                PO_Struct.G_TANKA_FL = CType(.Item("G_TANKA_FL"), String)
                PO_Struct.TANKA_FL = CType(.Item("TANKA_FL"), String)             '単価フラグ
                PO_Struct.IRI_SUR = CType(.Item("IRI_SUR"), Decimal)    '入数
                PO_Struct.CASE_SUR = CType(.Item("CASE_SUR"), Decimal)            'ケース数
                PO_Struct.TANI_JUR = CType(.Item("TANI_JUR"), Decimal)            '単位重量
                PO_Struct.SUR = CType(.Item("SUR"), Decimal)            '数量
                PO_Struct.TANI_NM = CType(.Item("TANI_NM"), String).Trim          '単位名
                PO_Struct.JUR = CType(.Item("JUR"), Decimal)            '重量
                PO_Struct.TANKA = CType(.Item("TANKA"), Decimal)        '単価
                PO_Struct.KIN = CType(.Item("KIN"), Decimal)            '金額
                PO_Struct.ZEIOFF = CType(.Item("ZEIOFF"), Decimal)    '税額
                PO_Struct.ZEI = CType(.Item("ZEI"), Decimal)            '（内）税
                PO_Struct.IKKATUZEI = CType(.Item("IKKATUZEI"), Decimal)  '一括税金
                PO_Struct.GENTANKA = CType(.Item("GENTANKA"), Decimal)    '原単価
                PO_Struct.GEN_ZEIOFF = CType(.Item("GEN_ZEIOFF"), Decimal)    '税額
                PO_Struct.GAI_TANKA = CType(.Item("GAI_TANKA"), Decimal)  '外貨単価
                PO_Struct.GAI_KIN = CType(.Item("GAI_KIN"), Decimal)            '外貨金額
                '摘要情報
                PO_Struct.BIKOU = CType(.Item("BIKOU"), String)                 '備考
                PO_Struct.BIKOU2 = CType(.Item("BIKOU2"), String)               '備考２
                PO_Struct.CHECK_MK = CType(.Item("CHECK_MK"), Integer)          'チェックマーク
                '----(ここから結合情報項目)----
                '----電区分マスタ-------
                PO_Struct.DENKU_RM = CType(.Item("DENKU_RM"), String).Trim
                '----倉庫マスタ-------
                PO_Struct.SOUKO_RM = CType(.Item("SOUKO_RM"), String).Trim
                '   [倉庫マスタ]事業コード、明細合計取得用
                PO_Struct.Sou_JIGYOU_CD = CType(.Item("Sou_JIGYOU_CD"), String).Trim    '事業コード
                '----品種マスタ-------
                PO_Struct.HIN_SYU_RM = CType(.Item("HIN_SYU_RM"), String).Trim          '品種略名
                PO_Struct.HIN_SYU_BNR = CType(.Item("HIN_SYU_BNR"), Integer)            '品種部門
                '----課税区分マスタ-------
                PO_Struct.KAZEI_RM = CType(.Item("KAZEI_RM"), String).Trim              '課税名称
                '----各種データ-------
                PO_Struct.SyukkaCnt_Other = CType(.Item("SyukkaCnt"), Integer)  '明細出荷数量（この出荷No以外）
                PO_Struct.SyukkaSur_Other = CType(.Item("SyukkaSur"), Decimal)  '明細出荷数量（この出荷No以外）
                PO_Struct.SyukkaJur_Other = CType(.Item("SyukkaJur"), Decimal)  '明細出荷重量（この出荷No以外）
                PO_Struct.SyukkaKin_Other = CType(.Item("SyukkaKin"), Decimal)  '明細出荷金額（この出荷No以外）
                '----品マスタ-------
                PO_Struct.Hin_JIGYOU_CD = CType(.Item("Hin_JIGYOU_CD"), String).Trim    '事業コード
                PO_Struct.Hin_LOT_FL = CType(.Item("Hin_LOT_FL"), Integer)              'ロット管理区分
                PO_Struct.Hin_KAZEI_URICD = CType(.Item("Hin_KAZEI_URICD"), String).Trim    '売上課税
                PO_Struct.Hin_KAZEI_SIRCD = CType(.Item("Hin_KAZEI_SIRCD"), String).Trim    '課税仕入区分
                PO_Struct.Hin_HGEN_TNK_NUKI = CType(.Item("Hin_HGEN_TNK_NUKI"), Decimal)    '品原単価
                PO_Struct.Hin_ZAIKO_TNK_NUKI = CType(.Item("Hin_ZAIKO_TNK_NUKI"), Decimal)              '在庫単価（品）
                PO_Struct.Hin_ZAIKO_JUR_TNK_NUKI = CType(.Item("Hin_ZAIKO_JUR_TNK_NUKI"), Decimal)  'V1.16 '在庫重量単価（品）
                PO_Struct.Hin_LEAD_TIME = CType(.Item("Hin_LEAD_TIME"), Integer)                        'LEADタイム（品）
                PO_Struct.Hin_TANI_JUR = CType(.Item("Hin_TANI_JUR"), Decimal)                          '単位重量（品）
                PO_Struct.Hin_HIRI_SUR = CType(.Item("Hin_HIRI_SUR"), Decimal)                '秘匿数量（品）
                PO_Struct.Hin_ZAIKO_YOUHI = CType(.Item("Hin_ZAIKO_YOUHI"), Integer)        '在庫用否
                PO_Struct.Hin_GENKA_HOU = CType(.Item("Hin_GENKA_HOU"), Integer)            '原価法
                ' Setting 0 and jumping to the label is the only success path; it skips nothing,
                ' since the label ends the Try body.
                rtn = 0
                GoTo proc_exit
            End With

' All GoTo exits land here at the end of the Try block, so Finally still runs and releases the
' DataSet.
proc_exit:

        Catch ex As Exception
            ' On an exception rtn stays -255, and the type and method name are appended to the
            ' text for the caller to display.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + st.GetMethod().ReflectedType.ToString + Chr(13) + Chr(10) _
                            + st.GetMethod().Name
        Finally
            ' The DataSet is released only if it was created. Errors during disposal are caught
            ' and dropped so they cannot replace the result already set.
            Try
                If ReferenceEquals(rs, Nothing) = False Then
                    rs.Dispose()
                    rs = Nothing
                End If
            Catch ex As Exception
                '後処理のエラーは無視
            End Try
        End Try

        ' The caller tells the outcomes apart by code: 0 means mapped, 15 means not found with
        ' empty text, and -255 means failure with PO_ErrMsg filled.
        Return rtn
    End Function


End Class
