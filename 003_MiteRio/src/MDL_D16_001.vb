' Loads one payment slip and the credit sales it can be set against, and keeps them in
' module-level structures for the entry screens. It also writes the edited clearing amounts back
' to the database. Read_NykData must run first, because the g_NykHd it fills drives several later
' steps: the billing-code filter, the split between this payment's amounts and other payments'
' amounts, and the date order of the clearing slot inserted for each line. Read_UriKesiData turns
' one sorted result set into a three-level array of sales headers, lines and clearing records,
' then computes totals and status. UpdateDbFromArray writes changed lines inside one transaction
' under row locks. Every array is used from index 1, and slot 0 stays empty.
Imports System.Text

Module MDL_D16_001

    '***************************************************************************
    'プロジェクト名  : FkHb_D16
    'クラス名        : MDL_D16_001
    '
    '機能            : 入金処理の処理結果をDBに書き込む為に共通する処理群
    '
    '備考            :
    '
    '履歴            :
    '***************************************************************************

    Public m_clsNyk As ReceiptDataAccess
    Public g_bD16_OkClick As Boolean = False
    '****************************************************
    '*  メニュー画面以外の画面を起動するときのモード   *
    '****************************************************
    Public Enum genmStartUpMode
        ''' <summary>
        ''' The menu mode is 0. In the shown code only AfterEdit changes any behaviour, through the
        ''' checks in GetMikesiZanGak.
        ''' </summary>
        Menu = 0
        AfterAdd = 1
        AfterEdit = 2
    End Enum
    ''' <summary>
    ''' GetMikesiZanGak reads this value. In AfterEdit mode it leaves the payment held in
    ''' g_NykHd.DATA_NO out of both balance totals, so the balance covers only the other payments.
    ''' </summary>
    Public g_nStartUpMode As genmStartUpMode

    '****************************************************
    '*  メンバーテーブル(D71_NYUKN_HD)の構造体          *
    '****************************************************
    Public Structure gtypNykHd
        Dim DATA_NO As Integer              'データNo
        Dim DEN_YMD As String               '伝票日付
        Dim DEN_NO As Integer               '伝票番号
        Dim SEQSK_CD As String              '請求先コード
        Dim TOKSK_CD As String              '得意先コード
        Dim CNTER As Integer                'カウンタ
        Dim GOKEI_KIN As Decimal            '合計金額
        Dim M32_TOKSK_NM1 As String         '得意先名１(M32_TOKSK)
        Dim M32_TOKSK_NM2 As String         '得意先名２(M32_TOKSK)
        Dim M32_TESUURYO_FL As genmTesuuryoFl   '手数料負担区分(M32_TOKSK)
        Dim M32_TEGATA_SITE As Integer          '手形サイト(M32_TOKSK)
        Dim M32_SIME_TYPE As genmSimeType       '締処理(M32_TOKSK)
        Dim M32_SEIQ_SIM_YMD As String      '請求締日(M32_TOKSK)
        Dim M32_SOUSAI_SIRSK_CD As String   '相殺仕入先コード(M32_TOKSK)
        Dim M32_GAIKOKU_FL As genmGaikokuFl     '外国取引(M32_TOKSK)
        ''' <summary>
        ''' These two fields are not part of Read_NykData's query. GetMikesiZanGak sets them through
        ''' its PO_NykHd argument from the billing-balance table.
        ''' </summary>
        Dim M63_SEZN_YMD As String          '締め日付(M63_SEQSK_ZAN)
        Dim M63_SEZN_KIN As Decimal         '前残高(M63_SEQSK_ZAN)
        ''' <summary>
        ''' Resets the strings to empty and the amounts to zero, and sets the enum fields to fixed
        ''' defaults. Read_NykData calls this before querying, so a read that finds no data leaves
        ''' no values from an earlier payment in g_NykHd.
        ''' </summary>
        Sub Initialize()
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            SEQSK_CD = ""
            TOKSK_CD = ""
            CNTER = 0
            GOKEI_KIN = Decimal.Zero
            M32_TOKSK_NM1 = ""
            M32_TOKSK_NM2 = ""
            M32_TESUURYO_FL = genmTesuuryoFl.Touhou
            M32_TEGATA_SITE = 0
            M32_SIME_TYPE = genmSimeType.Tuki
            M32_SEIQ_SIM_YMD = ""
            M32_SOUSAI_SIRSK_CD = ""
            M32_GAIKOKU_FL = genmGaikokuFl.Uti
            M63_SEZN_YMD = ""
            M63_SEZN_KIN = Decimal.Zero
        End Sub
    End Structure
    ''' <summary>
    ''' Current payment header shared by the whole module. Its DATA_NO decides which loaded
    ''' clearings count as this payment's own. Its DEN_YMD and DATA_NO fix where the new clearing
    ''' slot is inserted. Its SEQSK_CD limits the sales query to one billing code. A DATA_NO of 0
    ''' loads no own clearings and adds no already-cleared slips.
    ''' </summary>
    Public g_NykHd As gtypNykHd

    '****************************************************
    '*  消込対象売上データ(D11_URI_HD)の構造体          *
    '****************************************************
    '  消込区分(genmKesiKbn) = Enum(値)
    Public Enum genmKesiKbn
        ''' <summary>
        ''' The numbers are used in arithmetic. Read_UriKesiData and MakeSql_HdKesiKbn add line
        ''' statuses together, so a fully cleared slip shows up as 2 times its line count, and an
        ''' uncleared slip shows up as 0.
        ''' </summary>
        Mi = 0
        Itibu = 1
        All = 2
    End Enum
    Public Structure gtypUriKesi
        ''' <summary>
        ''' One clearing of a sales line by one payment. Read_UriKesiData builds these from D16
        ''' joined to D71, and Insert_KonKesiData_to_UriKesiArray adds an empty one for the current
        ''' payment.
        ''' </summary>
        Dim NYK_DATA_NO As Integer          '入金データNo
        Dim NYK_DEN_NO As Integer           '入金伝票番号
        Dim NYK_DEN_YMD As String           '入金伝票日付
        Dim KESI_KIN As Decimal             '消込金額
        Dim KESI_KIN_Old As Decimal         '消込金額をメモリに読み込んだ時の金額
        Sub Initialize()
            NYK_DATA_NO = 0
            NYK_DEN_NO = 0
            NYK_DEN_YMD = ""
            KESI_KIN = Decimal.Zero
            KESI_KIN_Old = Decimal.Zero
        End Sub
    End Structure
    Public Structure gtypUriBd
        Dim MEI_SEQ As Integer              '明細SEQ
        Dim LINE_NO As Integer              '行番号
        Dim DENKU_CD As String              '伝区コード
        Dim DENKU_RM As String              '伝区略名(C06_DENKU)
        Dim ZEIDEN_FL As genmZeidenFl       '制伝フラグ(C06_DENKU)
        Dim KAZEI_RM As String              '課税区分(M01_KAZEI_HD)
        Dim ZEIRIT As Integer               '税率(D12_URI_BD)
        Dim HIN_CD As String                '品名コード
        Dim HIN_NM1 As String               '品名
        Dim KIKAKU As String                '規格
        Dim SUR As Decimal                  '数量
        Dim TANI_NM As String               '単位
        Dim TANKA As Decimal                '単価
        Dim KIN As Decimal                  '金額
        Dim ZEIOFF As Decimal               '外税額
        Dim ZEI As Decimal                  '内税額
        Dim IKKATUZEI As Decimal            '一括税額
        ''' <summary>
        ''' The amount that the line's clearing is measured against. Read_UriKesiData sets it to
        ''' IKKATUZEI for a lump-sum tax line and to KIN for any other line.
        ''' </summary>
        Dim MeiKin As Decimal               '明細金額
        Dim KonKesiKin As Decimal           '今回消込金額
        Dim OtherKesiKin As Decimal         '他伝票書込済消込金額
        ''' <summary>
        ''' Totals every loaded KESI_KIN of the line, so right after loading it equals KonKesiKin
        ''' plus OtherKesiKin. KesiKbn comes from comparing it with MeiKin.
        ''' </summary>
        Dim KesiRui As Decimal              '消込累計額
        Dim KesiKbn As genmKesiKbn          '消込区分
        Dim HenkoFlg As Boolean             '変更フラグ
        ''' <summary>
        ''' Kept in payment-slip date order, then payment DATA_NO order. That order comes from the
        ''' query's ORDER BY and from the insertion search that adds the current payment's slot.
        ''' </summary>
        Dim UriKesi() As gtypUriKesi
        ''' <summary>
        ''' When Read_UriKesiData finishes without error, every line holds a nonzero value here,
        ''' because a slot for the current payment is inserted wherever none was loaded.
        ''' UpdateDbFromArray takes the payment number for its delete, update or insert from this
        ''' slot.
        ''' </summary>
        Dim NykHitIdx_in_UriKesi As Integer 'この構造体を入金データに連結した時の
        '                                   '該当入金データのUriKesi() 中のインデックス
        '                                   '0=>入金データに連結されていない
        Sub Initialize()
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            DENKU_RM = ""
            ZEIDEN_FL = genmZeidenFl.NrmLine
            KAZEI_RM = ""
            ZEIRIT = 0
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            SUR = Decimal.Zero
            TANI_NM = ""
            TANKA = Decimal.Zero
            KIN = Decimal.Zero
            ZEIOFF = Decimal.Zero
            ZEI = Decimal.Zero
            IKKATUZEI = Decimal.Zero
            MeiKin = Decimal.Zero
            KonKesiKin = Decimal.Zero
            OtherKesiKin = Decimal.Zero
            KesiRui = Decimal.Zero
            KesiKbn = genmKesiKbn.Mi
            HenkoFlg = False
            ' Leaves one unused slot 0, so Length - 1 is the record count and loops that start at
            ' 1 see no records.
            ReDim UriKesi(0)
            NykHitIdx_in_UriKesi = 0
        End Sub
    End Structure
    Public Structure gtypUriHd
        Dim DATA_NO As Integer              'データNo(D11_URI_HD)
        Dim DEN_YMD As String               '伝票日付(D11_URI_HD)
        Dim DEN_NO As Integer               '伝票番号(D11_URI_HD)
        Dim TOKSK_CD As String              '得意先コード(D11_URI_HD)
        Dim TOKSK_NM1 As String             '得意先名１(D11_URI_HD)
        Dim TOKSK_NM2 As String             '得意先名２(D11_URI_HD)
        Dim TOKSK_RM As String              '得意先略名(M32_TOKSK)
        Dim GENKAKE_FL As genmGenKakeFl     '現金掛区分(D11_URI_HD)
        Dim TAX_PROC_FL As genmTaxProcFl    '税処理区分(D11_URI_HD)
        Dim JDATA_NO As Integer             '受注データNo(D11_URI_HD)
        Dim JYU_NO As String                '受注番号(D06_JYU_HD)
        Dim TAN_CD As String                '担当コード(D11_URI_HD)
        Dim TAN_RM As String                '担当者略名(M29_TANTO)
        Dim SIME_YMD As String              '締め日付(D11_URI_HD)
        Dim KEIJO_FL As genmKeijoFl         '計上区分(D11_URI_HD)
        Dim DEN_FL As Integer               '伝票フラグ(D11_URI_HD)
        Dim TENSO_FL As genmTensoFl         '転送フラグ(D11_URI_HD)
        Dim SEIQ_FL As Integer              '請求済フラグ(D11_URI_HD)
        Dim CNTER As Integer                'カウンタ(D11_URI_HD)
        Dim CNTER_Jyu As Integer            'カウンタ(D06_JYU_HD)
        ''' <summary>
        ''' Not read from the database. Read_UriKesiData computes it after all lines are loaded, as
        ''' the sum of their MeiKin.
        ''' </summary>
        Dim DenKin As Decimal               '伝票金額(外税明細の場合は、一括税額含む総額)
        Dim KonKesiKin As Decimal           '今回消込金額
        Dim OtherKesiKin As Decimal         '他伝票書込済消込金額
        Dim KesiRui As Decimal              '消込累計額
        Dim KesiKbn As genmKesiKbn          '消込区分
        Dim HenkoFlg As Boolean             '変更フラグ
        Dim UriBd() As gtypUriBd
        Sub Initialize()
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.Nasi
            JDATA_NO = 0
            JYU_NO = ""
            TAN_CD = ""
            TAN_RM = ""
            SIME_YMD = ""
            KEIJO_FL = genmKeijoFl.Mi
            DEN_FL = 0
            TENSO_FL = genmTensoFl.Mi
            SEIQ_FL = 0
            CNTER = 0
            CNTER_Jyu = 0
            DenKin = Decimal.Zero
            KonKesiKin = Decimal.Zero
            OtherKesiKin = Decimal.Zero
            KesiRui = Decimal.Zero
            KesiKbn = genmKesiKbn.Mi
            HenkoFlg = False
            ' As with UriKesi, slot 0 is unused, so a header starts with zero lines.
            ReDim UriBd(0)
        End Sub
    End Structure
    Public g_UriHd As gtypUriHd
    Public g_UriBd As gtypUriBd

    '***************************************************
    '   売上データの消込処理で検索する条件の構造体    *
    '***************************************************
    Public Structure gtypReadJoken
        ''' <summary>
        ''' MakeSqlRead turns these three flags into its UD.KESI_KBN condition. With all three False
        ''' that condition becomes 1 = 0. Then the only slips that can come back are those already
        ''' cleared by the current payment, through the OR branch.
        ''' </summary>
        Dim KesiKbn_Mi As Boolean        '消込区分「未消込」を検索の対象とする
        Dim KesiKbn_Itibu As Boolean     '消込区分「一部消し」を検索の対象とする
        Dim KesiKbn_All As Boolean       '消込区分「消込済」を検索の対象とする
        Dim UriYmd_Fr As String         'この二つの日付の範囲の明細より離れて
        Dim UriYmd_To As String          ' いる明細行に消込んである場合はその行も
        '                                ' 表示の対象とする(このとき、最長で二十
        '                                ' 行表示されることもあり得る)
        Dim SimeYmd_Fr As String    '売上データの締日と入金日でマッチングをかける時の、
        ''' <summary>
        ''' Both slip closing-date bounds pass through Com06_DDto99 before they are compared with
        ''' D11.SIME_YMD. A blank bound is left out of the query.
        ''' </summary>
        Dim SimeYmd_To As String     '売上データに少なくともこの日付の範囲の締日がある
        '                            '場合行データを操作できること
        Dim SeznYmd As String           '締め日付この日以降の売上のみ表示する。
        Sub Initialize()
            KesiKbn_Mi = False
            KesiKbn_Itibu = False
            KesiKbn_All = False
            UriYmd_Fr = ""
            UriYmd_To = ""
            SimeYmd_Fr = ""
            SimeYmd_To = ""
            SeznYmd = ""
        End Sub
    End Structure
    '***********************************************************************************
    ' 　機能：入金伝票データをメモリ上に読み込む
    '
    '   引数：PI_NykDataNo    ：読み込む入金データのデータNo
    '
    '         PO_ErrMsg       ：メッセージ（処理失敗時のエラーメッセージ）
    '
    '　復帰値：　　15  ：データなし
    '        ：　　0  ：正常終了
    '      -255  ：例外エラー
    '***********************************************************************************
    Public Function Read_NykData(ByVal PI_NykDataNo As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255, so any Exit Try before the end reports failure with PO_ErrMsg set. Only
        ' the no-data branch (15) and the end of the Try block (0) change it.
        Dim nRtn As Integer = -255
        Dim ErrCd As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim spaWk As DataSet = Nothing

        Try
            '変数初期化
            PO_ErrMsg = ""

            '領域初期化
            g_NykHd.Initialize()

            'D71入金ヘッダから読み込む
            sbSQL.Length = 0
            ' GOKEI_KIN is the sum of D72.KIN over the payment's body rows. Both joins are INNER,
            ' so a header with no body rows, or with no matching customer record, returns no row
            ' and the method reports no data.
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" D71.DATA_NO, D71.DEN_YMD, D71.DEN_NO, ")
            sbSQL.AppendLine(" D71.SEQSK_CD, D71.TOKSK_CD, D71.CNTER, ")
            sbSQL.AppendLine(" SUM(D72.KIN) AS GOKEI_KIN, ")
            sbSQL.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, ")
            sbSQL.AppendLine(" M32.TESUURYO_FL, M32.TEGATA_SITE, ")
            sbSQL.AppendLine(" M32.SIME_TYPE, M32.SEIQ_SIM_YMD, ")
            sbSQL.AppendLine(" M32.SOUSAI_SIRSK_CD, ")
            sbSQL.AppendLine(" M32.GAIKOKU_FL ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D71_NYUKN_HD AS D71 ")
            sbSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS D72 ON ")
            sbSQL.AppendLine("  (D71.KAISYA_CD = D72.KAISYA_CD AND ")
            sbSQL.AppendLine("   D71.DATA_NO = D72.DATA_NO) ")
            sbSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            sbSQL.AppendLine("  (D71.KAISYA_CD = M32.KAISYA_CD AND ")
            sbSQL.AppendLine("   D71.TOKSK_CD = M32.TOKSK_CD) ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D71.DATA_NO = " & CStr(PI_NykDataNo) & " AND ")
            sbSQL.AppendLine(" D71.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Every column that is not summed is repeated here, so SUM can collapse the body rows
            ' into one row per payment header.
            sbSQL.AppendLine("GROUP BY ")
            sbSQL.AppendLine(" D71.DATA_NO, D71.DEN_YMD, D71.DEN_NO, ")
            sbSQL.AppendLine(" D71.SEQSK_CD, D71.TOKSK_CD, D71.CNTER, ")
            sbSQL.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, ")
            sbSQL.AppendLine(" M32.TESUURYO_FL, M32.TEGATA_SITE, ")
            sbSQL.AppendLine(" M32.SIME_TYPE, M32.SEIQ_SIM_YMD, ")
            sbSQL.AppendLine(" M32.SOUSAI_SIRSK_CD, ")
            sbSQL.AppendLine(" M32.GAIKOKU_FL ")

            spaWk = New DataSet()
            ErrCd = gcnnMain.ExecuteAdapter(sbSQL.ToString, spaWk, "")
            If ErrCd <> Com01Def.Com01Err.Ok Then
                ' Inv is treated as no data and returns 15 with an empty message. Any other error
                ' code returns -255 with a read-failure message.
                If ErrCd = Com01Def.Com01Err.Inv Then
                    'データなし
                    nRtn = 15
                    Exit Try
                Else
                    PO_ErrMsg = "入金データ、得意先マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            With g_NykHd
                ' Only the first row is read. The WHERE fixes a single DATA_NO and company, and
                ' the grouping folds its body rows into one row.
                .DATA_NO = CInt(spaWk.Tables(0).Rows(0)("DATA_NO"))
                .DEN_YMD = CStr(spaWk.Tables(0).Rows(0)("DEN_YMD")).Trim
                .DEN_NO = CInt(spaWk.Tables(0).Rows(0)("DEN_NO"))
                .SEQSK_CD = CStr(spaWk.Tables(0).Rows(0)("SEQSK_CD")).Trim
                .TOKSK_CD = CStr(spaWk.Tables(0).Rows(0)("TOKSK_CD")).Trim
                .CNTER = CInt(spaWk.Tables(0).Rows(0)("CNTER"))
                .GOKEI_KIN = CDec(spaWk.Tables(0).Rows(0)("GOKEI_KIN"))
                .M32_TOKSK_NM1 = CStr(spaWk.Tables(0).Rows(0)("TOKSK_NM1")).Trim
                .M32_TOKSK_NM2 = CStr(spaWk.Tables(0).Rows(0)("TOKSK_NM2")).Trim
                ' The integer flag columns from the customer master are assigned straight into the
                ' enum-typed fields.
                .M32_TESUURYO_FL = CInt(spaWk.Tables(0).Rows(0)("TESUURYO_FL"))
                .M32_TEGATA_SITE = CInt(spaWk.Tables(0).Rows(0)("TEGATA_SITE"))
                .M32_SIME_TYPE = CInt(spaWk.Tables(0).Rows(0)("SIME_TYPE"))
                .M32_SEIQ_SIM_YMD = CStr(spaWk.Tables(0).Rows(0)("SEIQ_SIM_YMD")).Trim
                .M32_SOUSAI_SIRSK_CD = CStr(spaWk.Tables(0).Rows(0)("SOUSAI_SIRSK_CD")).Trim
                .M32_GAIKOKU_FL = CInt(spaWk.Tables(0).Rows(0)("GAIKOKU_FL"))
            End With

            nRtn = 0
        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with the module's type
            ' name and this method's name. The same pattern is used in every method here.
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        Finally
            Try
                ' Runs on every exit path, including the no-data and failure exits. Exceptions
                ' from Dispose are swallowed, so they cannot hide the return code.
                If Not spaWk Is Nothing Then
                    spaWk.Dispose()
                    spaWk = Nothing
                End If
            Catch ex As Exception
                '２重Disposeの可能性があるのでそのまま流す
            End Try
        End Try
        Return nRtn
    End Function
    '***********************************************************************************
    ' 　機能：請求先消込前残高取得
    '
    '   引数：PI_SeqskCd  ：請求先コード
    '
    '         PI_KjnYmd   ：基準日付(この日付より以前の入金・売上を対象とする)
    '
    '         PO_Kin      ：消込前残高
    '
    '         PO_NykHd      ：入金データヘッダー
    '
    '         PO_ErrMsg       ：メッセージ（処理失敗時のエラーメッセージ）
    '
    '　復帰値：　　0  ：正常終了
    '      -255  ：例外エラー
    '***********************************************************************************
    Public Function GetMikesiZanGak(ByVal PI_SeqskCd As String, _
                                ByVal PI_KjnYmd As String, _
                                 ByRef PO_Kin As Decimal, _
                                 ByRef PO_NykHd As gtypNykHd, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 both on success and when any of the three reads finds no data. In the no-data
        ' cases PO_Kin stays at its reset value of 0. Only real read errors and exceptions give
        ' -255.
        Dim nRtn As Integer = -255
        Dim ErrCd As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Dim spaWk As DataSet = Nothing
        Dim dNykKin As Decimal = 0             '入金金額
        Dim dKesiKin As Decimal = 0            '消込対象金額
        Dim dRow As DataRow

        Try
            '戻り値初期化
            PO_Kin = 0

            'エラーメッセージ初期化
            PO_ErrMsg = ""
            ' These lines reset the shared g_NykHd fields. The values read below go into PO_NykHd
            ' instead.
            g_NykHd.M63_SEZN_YMD = ""
            g_NykHd.M63_SEZN_KIN = 0

            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" ST_SEZN_YMD, ")
            sbSQL.AppendLine(" ST_SEZN_KIN ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M63_SEQSK_ZAN ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SEQSK_CD = '" & ToSqlText(PI_SeqskCd) & "' AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' A billing code with no balance record is not an error. The method returns 0 with
            ' PO_Kin 0 and skips both sum queries.
            spaWk = New DataSet()
            ErrCd = gcnnMain.ExecuteAdapter(sbSQL.ToString, spaWk, "")
            If ErrCd <> Com01Def.Com01Err.Ok Then
                If ErrCd = Com01Def.Com01Err.Inv Then
                    '請求先残高データがない
                    nRtn = 0
                    Exit Try
                Else
                    PO_ErrMsg = "請求先残高ファイルの読み込みに失敗しました"
                    Exit Try
                End If
            End If

            ' The closing date read here is the lower bound for both later queries. Only payments
            ' dated after it, and clearings of sales dated after it, are counted.
            PO_NykHd.M63_SEZN_YMD = CStr(spaWk.Tables(0).Rows(0)("ST_SEZN_YMD")).Trim
            PO_NykHd.M63_SEZN_KIN = CDec(spaWk.Tables(0).Rows(0)("ST_SEZN_KIN"))

            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            ' ISNULL turns a missing sum into 0, so a billing code with no later payment rows
            ' still produces one row with amount 0.
            sbSQL.AppendLine(" ISNULL((SUM(D72.KIN)), 0) AS NYU_KIN ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D71_NYUKN_HD AS D71  ")
            sbSQL.AppendLine(" LEFT JOIN D72_NYUKN_BD AS D72 ON ")
            sbSQL.AppendLine("  D72.DATA_NO = D71.DATA_NO AND ")
            sbSQL.AppendLine("  D72.KAISYA_CD = '" & gstrKaiCd & "'")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D71.SEQSK_CD = '" + ToSqlText(PI_SeqskCd) + "' AND ")
            ' Payments whose NYUDEN_SYU_FL is 1 are left out. The clearing query below uses the
            ' same filter, so both totals cover the same payments.
            sbSQL.AppendLine(" D71.NYUDEN_SYU_FL <> " & CStr(1) & " AND ")
            sbSQL.AppendLine(" D71.DEN_YMD > '" & PO_NykHd.M63_SEZN_YMD & "' AND ")
            ' A blank PI_KjnYmd removes the upper bound. Otherwise the bound is exclusive, so
            ' payments dated on that day are not counted.
            If PI_KjnYmd.Trim <> "" Then
                sbSQL.AppendLine(" D71.DEN_YMD < '" & ToSqlText(PI_KjnYmd) & "' AND ")
            End If
            ' When an existing payment is being edited, its own row is excluded here and in the
            ' clearing query. Its current amounts are therefore not part of the balance.
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                sbSQL.AppendLine(" D71.DATA_NO <> " & CStr(g_NykHd.DATA_NO) & " AND ")
            End If
            sbSQL.AppendLine(" D71.KAISYA_CD = '" & gstrKaiCd & "' ")

            spaWk = New DataSet()
            ErrCd = gcnnMain.ExecuteAdapter(sbSQL.ToString, spaWk, "")
            If ErrCd <> Com01Def.Com01Err.Ok Then
                If ErrCd = Com01Def.Com01Err.Inv Then
                    'データなし
                    nRtn = 0
                    Exit Try
                Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            dNykKin = CDec(spaWk.Tables(0).Rows(0)("NYU_KIN"))

            sbSQL.Length = 0
            ' Sums the clearing amounts of the same payments, keeping only clearings whose sales
            ' slip is also dated after the closing date. The comparison on D11.DEN_YMD drops rows
            ' where the LEFT JOIN found no clearing or no sales slip.
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine("  ISNULL((SUM(D16.KESI_KIN)), 0) AS KESI_KIN  ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D71_NYUKN_HD AS D71  ")
            sbSQL.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON  ")
            sbSQL.AppendLine("  D16.NYUKN_DATA_NO= D71.DATA_NO AND ")
            sbSQL.AppendLine("  D16.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSQL.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON  ")
            sbSQL.AppendLine("  D11.DATA_NO = D16.DATA_NO AND ")
            sbSQL.AppendLine("  D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D71.SEQSK_CD = '" + ToSqlText(PI_SeqskCd) + "' AND ")
            sbSQL.AppendLine(" D11.DEN_YMD > '" & PO_NykHd.M63_SEZN_YMD & "' AND ")
            sbSQL.AppendLine(" D71.NYUDEN_SYU_FL <> " & CStr(1) & " AND ")
            sbSQL.AppendLine(" D71.DEN_YMD > '" & PO_NykHd.M63_SEZN_YMD & "' AND ")
            If PI_KjnYmd.Trim <> "" Then
                sbSQL.AppendLine(" D71.DEN_YMD < '" & ToSqlText(PI_KjnYmd) & "' AND ")
            End If
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                sbSQL.AppendLine(" D71.DATA_NO <> " & CStr(g_NykHd.DATA_NO) & " AND ")
            End If
            sbSQL.AppendLine(" D71.KAISYA_CD = '" + gstrKaiCd + "' ")

            spaWk = New DataSet()
            ErrCd = gcnnMain.ExecuteAdapter(sbSQL.ToString, spaWk, "")
            If ErrCd <> Com01Def.Com01Err.Ok Then
                If ErrCd = Com01Def.Com01Err.Inv Then
                    'データなし
                    nRtn = 0
                    Exit Try
                Else
                    PO_ErrMsg = "消込データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' PO_Kin below is payments minus clearings minus the closing balance. For example,
            ' 500000 paid, 300000 already cleared and a stored balance of 50000 give 150000.
            dKesiKin = CDec(spaWk.Tables(0).Rows(0)("KESI_KIN"))

            dRow = spaWk.Tables(0).Rows(0)

            '消込残高計算
            PO_Kin = dNykKin - dKesiKin - PO_NykHd.M63_SEZN_KIN

            nRtn = 0
        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        Finally
            Try
                If Not spaWk Is Nothing Then
                    spaWk.Dispose()
                    spaWk = Nothing
                End If
            Catch ex As Exception
                '２重Disposeの可能性があるのでそのまま流す
            End Try
        End Try
        Return nRtn
    End Function
    '***********************************************************************************
    ' 　機能：入金消込データをD11,12から読み込んでstructure化する
    '
    '   引数：PI_ReadJoken    ：消込対象とする売上データの検索条件
    '
    '         PO_UriHd        ：読み込んだ売上データ
    '
    '         PO_ErrMsg       ：メッセージ（処理失敗時のエラーメッセージ）
    '
    '　復帰値：　　15  ：データなし
    '        ：　　0  ：正常終了
    '      -255  ：例外エラー
    '***********************************************************************************
    Public Function Read_UriKesiData(ByVal PI_ReadJoken As gtypReadJoken, _
                                     ByRef PO_UriHd() As gtypUriHd, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Returns 15 when the query finds nothing, 0 on success, and -255 on read errors,
        ' exceptions, a line without a tax category, or a failed slot insertion.
        Dim nRtn As Integer = -255
        Dim ErrCd As Com01Def.Com01Err
        Dim sbSQL As String
        Dim spaWk As DataSet = Nothing
        ' Short.MinValue is the starting comparison value, so the first row opens a new header and
        ' a new line. The index counters start at 0, so the first header, line and clearing each
        ' land at index 1.
        Dim nDataNoOld As Integer = Short.MinValue
        Dim nMeiSeqOld As Integer = Short.MinValue
        Dim ii As Integer                   '数え上げ用ワーク
        Dim jj As Integer                   '数え上げ用ワーク
        Dim nUriHdIdx As Integer = 0
        Dim nUriBdIdx As Integer = 0
        Dim nUriKesiIdx As Integer = 0

        Try
            '変数初期化
            PO_ErrMsg = ""
            ' Resets the output to one unused slot 0, so an exit before any row is processed
            ' returns no headers.
            ReDim PO_UriHd(0)

            'SQL文作成
            sbSQL = MakeSqlRead(PI_ReadJoken)

            '売上データヘッダ～消込入金データまでの値を読み込む
            spaWk = New DataSet()
            ' Rows arrive in MakeSqlRead's ORDER BY order. All rows of one sales slip are
            ' adjacent, and within a slip all rows of one line are adjacent. Each line's clearings
            ' follow in payment date order, then payment number order. The control breaks below
            ' and the insertion search depend on this order.
            ErrCd = gcnnMain.ExecuteAdapter(sbSQL, spaWk, "")
            If ErrCd <> Com01Def.Com01Err.Ok Then
                If ErrCd = Com01Def.Com01Err.Inv Then
                    'データなし
                    nRtn = 15
                    Exit Try
                Else
                    PO_ErrMsg = "売上データ、売上消込データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            With spaWk.Tables(0)
                ' Each result row is one sales line joined to at most one clearing record. A row
                ' can therefore open a header, open a line and add a clearing, or do only some of
                ' these.
                For ii = 0 To .Rows.Count - 1
                    'resultset 行を構造体のメンバにコピー
                    Dim drRow As DataRow = .Rows(ii)
                    'データヘッダ
                    If CInt(drRow("DATA_NO")) <> nDataNoOld Then
                        ' A new DATA_NO opens the next header. The line counter, the clearing
                        ' counter and the previous MEI_SEQ are reset, so the new slip's first line
                        ' also lands at index 1.
                        nUriHdIdx += 1
                        ReDim Preserve PO_UriHd(nUriHdIdx)
                        With PO_UriHd(nUriHdIdx)
                            .Initialize()
                            .DATA_NO = CInt(drRow("DATA_NO"))            '売上データNo
                            .DEN_YMD = CStr(drRow("DEN_YMD")).Trim            '伝票日付
                            .DEN_NO = CInt(drRow("DEN_NO"))            '伝票番号
                            .TOKSK_CD = CStr(drRow("TOKSK_CD")).Trim            '得意先コード
                            .TOKSK_NM1 = CStr(drRow("TOKSK_NM1")).Trim            '得意先名１
                            .TOKSK_NM2 = CStr(drRow("TOKSK_NM2")).Trim            '得意先名２
                            .TOKSK_RM = CStr(drRow("TOKSK_RM")).Trim            '得意先略名
                            .GENKAKE_FL = CInt(drRow("GENKAKE_FL"))        '現金掛区分
                            .TAX_PROC_FL = CInt(drRow("TAX_PROC_FL"))       '税処理区分
                            .JDATA_NO = CInt(drRow("JDATA_NO"))            '受注データNo
                            .JYU_NO = CStr(drRow("JYU_NO")).Trim            '受注番号
                            .TAN_CD = CStr(drRow("TAN_CD")).Trim            '担当コード
                            .TAN_RM = CStr(drRow("TAN_RM")).Trim            '担当者略名
                            .SIME_YMD = Com06_99toDD(CStr(drRow("SIME_YMD")).Trim) '締め日付
                            .KEIJO_FL = CInt(drRow("KEIJO_FL"))        '計上区分
                            .DEN_FL = CInt(drRow("DEN_FL"))            '伝票フラグ
                            .TENSO_FL = CInt(drRow("TENSO_FL"))        '転送フラグ
                            .SEIQ_FL = CInt(drRow("SEIQ_FL"))            '請求済フラグ
                            .CNTER = CInt(drRow("CNTER"))            'カウンタ
                            .CNTER_Jyu = CInt(drRow("CNTER_Jyu"))            'カウンタ
                            '.DenKin は売上明細分が終わったあとで集計する
                        End With
                        nDataNoOld = CInt(drRow("DATA_NO"))
                        nUriBdIdx = 0
                        nMeiSeqOld = Short.MinValue
                        nUriKesiIdx = 0
                    End If
                    '明細
                    If CInt(drRow("MEI_SEQ")) <> nMeiSeqOld Then
                        ' A change of MEI_SEQ within the same slip opens the next line. Its
                        ' clearing counter restarts at 0.
                        nUriBdIdx += 1
                        ReDim Preserve PO_UriHd(nUriHdIdx).UriBd(nUriBdIdx)
                        With PO_UriHd(nUriHdIdx).UriBd(nUriBdIdx)
                            .Initialize()
                            .MEI_SEQ = CInt(drRow("MEI_SEQ"))           'MEI_SEQ
                            .LINE_NO = CInt(drRow("LINE_NO"))             '行番号
                            .DENKU_CD = CStr(drRow("DENKU_CD")).Trim            '伝区コード
                            .DENKU_RM = CStr(drRow("DENKU_RM")).Trim            '伝区略名
                            .ZEIDEN_FL = CInt(drRow("ZEIDEN_FL"))         '制伝フラグ
                            ' The query does not wrap this column in ISNULL, so a line with no
                            ' tax-category match arrives as DBNull. That stops the whole read: the
                            ' method returns -255 with this message, and PO_UriHd keeps the
                            ' headers built so far.
                            If drRow("KAZEI_RM") Is DBNull.Value Then
                                PO_ErrMsg = "消込対象となる売上伝票の中に課税区分が空白の明細があるため" & vbCrLf & _
                                            "消込処理を行えません"
                                Exit Try
                            Else
                                .KAZEI_RM = CStr(drRow("KAZEI_RM")).Trim             '課税区分
                            End If
                            .ZEIRIT = CInt(drRow("ZEIRIT"))              '税率
                            .HIN_CD = CStr(drRow("HIN_CD")).Trim              '品名コード
                            .HIN_NM1 = CStr(drRow("HIN_NM1")).Trim             '品名
                            .KIKAKU = CStr(drRow("KIKAKU")).Trim              '規格
                            .SUR = CDec(drRow("SUR"))                     '数量
                            .TANI_NM = CStr(drRow("TANI_NM")).Trim             '単位
                            .TANKA = CDec(drRow("TANKA"))                    '単価
                            .KIN = CDec(drRow("KIN"))                      '金額
                            .ZEIOFF = CDec(drRow("ZEIOFF"))                  '外税額
                            .ZEI = CDec(drRow("ZEI"))                         '内税額
                            .IKKATUZEI = CDec(drRow("IKKATUZEI"))            '一括税額
                            '明細金額(一括税明細の場合は一括税額)
                            If .ZEIDEN_FL = genmZeidenFl.ZeiLine Then
                                .MeiKin = .IKKATUZEI
                            Else
                                .MeiKin = .KIN
                            End If
                        End With
                        nMeiSeqOld = CInt(drRow("MEI_SEQ"))
                        nUriKesiIdx = 0
                    End If

                    '消込入金データがあればD16から読み込んだものをセットする
                    If CInt(drRow("NYK_DATA_NO")) <> 0 Then
                        nUriKesiIdx += 1
                        ReDim Preserve PO_UriHd(nUriHdIdx). _
                                    UriBd(nUriBdIdx). _
                                    UriKesi(nUriKesiIdx)
                        With PO_UriHd(nUriHdIdx).UriBd(nUriBdIdx).UriKesi(nUriKesiIdx)
                            .Initialize()
                            .NYK_DATA_NO = CInt(drRow("NYK_DATA_NO"))         '入金データNo
                            .NYK_DEN_NO = CInt(drRow("NYK_DEN_NO"))         '入金伝票番号
                            .NYK_DEN_YMD = CStr(drRow("NYK_DEN_YMD")).Trim         '入金伝票日付
                            .KESI_KIN = CDec(drRow("KESI_KIN"))           '消込金額
                            ' Both fields start equal, so after editing, KESI_KIN_Old still holds
                            ' the amount that was loaded.
                            .KESI_KIN_Old = CDec(drRow("KESI_KIN"))           '消込金額
                        End With

                        '消込累計と勘定科目ごとの意味をつける
                        With PO_UriHd(nUriHdIdx)
                            ' Amounts recorded for the payment in g_NykHd go to KonKesiKin, and
                            ' the slot index is remembered. All other amounts go to OtherKesiKin.
                            ' When g_NykHd.DATA_NO is 0, nothing can match, because rows with
                            ' NYK_DATA_NO 0 never reach this point.
                            If .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx). _
                                                            NYK_DATA_NO = g_NykHd.DATA_NO Then
                                '今入力している入金伝票でこれまで書き込んでいる分
                                .KonKesiKin += .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx).KESI_KIN
                                .UriBd(nUriBdIdx).KonKesiKin += _
                                         .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx).KESI_KIN
                                '【編集モードの場合】
                                '今入力している入金伝票に最初から書込まれていた消込金額は
                                '入力画面で入力された金額と関連付けたいので、その情報を
                                '記憶しておく。
                                .UriBd(nUriBdIdx).NykHitIdx_in_UriKesi = nUriKesiIdx
                            Else
                                '他の入金伝票に書込まれている分
                                .OtherKesiKin += .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx). _
                                                                             KESI_KIN
                                .UriBd(nUriBdIdx).OtherKesiKin += _
                                         .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx).KESI_KIN
                            End If
                        End With
                        With PO_UriHd(nUriHdIdx)
                            ' Every clearing adds to KesiRui, so for each line and each header
                            ' KesiRui equals KonKesiKin plus OtherKesiKin. For example, 300 from
                            ' this payment and 200 from another give 500.
                            .KesiRui += .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx).KESI_KIN
                            .UriBd(nUriBdIdx).KesiRui += _
                                     .UriBd(nUriBdIdx).UriKesi(nUriKesiIdx).KESI_KIN
                        End With
                    End If
                Next
            End With

            '今の入金伝票で消込んでいない明細に今の入金伝票の消込枠を挿入する
            '全ヘッダを検索
            For ii = 1 To PO_UriHd.Length - 1
                '全明細を検索
                With PO_UriHd(ii)
                    ' Each line with no record for the current payment gets an empty one inserted
                    ' in date order. Its NykHitIdx_in_UriKesi is set to that slot. If an insertion
                    ' fails, the method returns -255 with the message from
                    ' Insert_KonKesiData_to_UriKesiArray.
                    For jj = 1 To .UriBd.Length - 1
                        If .UriBd(jj).NykHitIdx_in_UriKesi = 0 Then
                            '今の入金伝票でこの明細で消し込んでいない
                            If Insert_KonKesiData_to_UriKesiArray(.UriBd(jj).UriKesi, _
                                            .UriBd(jj).NykHitIdx_in_UriKesi, PO_ErrMsg) <> 0 Then
                                '処理失敗
                                Exit Try
                            End If
                        End If
                    Next
                End With
            Next

            '伝票金額と消込区分を計算
            For ii = 1 To PO_UriHd.Length - 1
                '全明細を検索
                With PO_UriHd(ii)
                    'DenKinをセットしつつ１伝票内での行の消込状況を調べる
                    '消込ありの行はnRuiBadCnt をプラス(消し込み区分と数字の位置の
                    'つじつまを合せるため未消込=0;一部消し=1;消込済み=2;
                    Dim nRuiBadCnt As Integer = 0
                    ' DenKin starts at 0 from Initialize and becomes the sum of the lines' MeiKin.
                    For jj = 1 To .UriBd.Length - 1
                        '伝票金額
                        .DenKin += .UriBd(jj).MeiKin
                        With .UriBd(jj)
                            ' The test for equality with MeiKin comes first, so a line with MeiKin
                            ' 0 and nothing cleared counts as fully cleared. With MeiKin 1000, a
                            ' KesiRui of 1000 gives All, 0 gives Mi and 400 gives Itibu.
                            If .KesiRui = .MeiKin Then
                                .KesiKbn = genmKesiKbn.All
                            ElseIf .KesiRui = 0 Then
                                .KesiKbn = genmKesiKbn.Mi
                            Else
                                .KesiKbn = genmKesiKbn.Itibu
                            End If

                            ' Adds the line status as 0, 1 or 2. Three lines that are All, All and
                            ' Itibu add up to 5, which is short of 6 and makes the header Itibu.
                            ' All three Mi add up to 0 and give Mi. A header with no lines gives 0
                            ' = 2 * 0 and is marked All, because that test comes first.
                            nRuiBadCnt += .KesiKbn 'genmKesiKbn の値より
                        End With
                    Next
                    '消込済み
                    If nRuiBadCnt = 2 * (.UriBd.Length - 1) Then
                        '0=>未消込,1=>部分消し,2=既消込
                        .KesiKbn = genmKesiKbn.All
                        '未消込
                    ElseIf nRuiBadCnt = 0 Then
                        .KesiKbn = genmKesiKbn.Mi
                        '部分消し
                    Else
                        .KesiKbn = genmKesiKbn.Itibu
                    End If
                End With
            Next

            nRtn = 0
        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        Finally
            Try
                If Not spaWk Is Nothing Then
                    spaWk.Dispose()
                    spaWk = Nothing
                End If
            Catch ex As Exception
                '２重Disposeの可能性があるのでそのまま流す
            End Try
        End Try
        Return nRtn
    End Function
    '***********************************************************************************
    ' 　機能：今の入金伝票の消込枠を入金伝票日付順の位置に挿入する
    '
    '   引数：消込配列(Byrefにて書き戻しあり)、挿入位置、エラーメッセージ
    '
    '　復帰値：　　0  ：正常終了
    '      -255  ：例外エラー
    '***********************************************************************************
    Private Function Insert_KonKesiData_to_UriKesiArray( _
                                ByRef P_UriKesi() As gtypUriKesi, _
                                ByRef PO_InsertIdx As Integer, _
                                ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim ii As Integer
        ' The default insertion point is the old Length, which means appending after the last
        ' record. It is used when no existing record sorts after the current payment.
        Dim nInsertIdx As Integer = P_UriKesi.Length
        '今の入金データを挿入するpoint

        Try
            PO_InsertIdx = 0
            PO_ErrMsg = ""

            '伝票日付順に並んでいるという仮定で今の入金伝票の入力位置をサーチする
            For ii = 1 To P_UriKesi.Length - 1
                ' Picks the first record that sorts after the current payment, comparing the date
                ' strings first and, on equal dates, the payment DATA_NO. This keeps the array in
                ' the same order as the query's ORDER BY on D71.DEN_YMD and D16.NYUKN_DATA_NO.
                If g_NykHd.DEN_YMD < P_UriKesi(ii).NYK_DEN_YMD _
                OrElse (g_NykHd.DEN_YMD = P_UriKesi(ii).NYK_DEN_YMD _
                    And g_NykHd.DATA_NO < P_UriKesi(ii).NYK_DATA_NO) Then
                    nInsertIdx = ii
                    Exit For
                End If
            Next
            '一つ増やして
            ReDim Preserve P_UriKesi(P_UriKesi.Length)
            '後続データを並び直し
            If nInsertIdx < P_UriKesi.Length - 1 Then
                ' The array has already grown by one slot. Records from the old last index down to
                ' the insertion point move up one place, working backwards so nothing is
                ' overwritten. For example, with old Length 3 and insertion at 1, slot 2 moves to
                ' 3 and then slot 1 moves to 2. When appending at 3, nothing moves.
                For ii = P_UriKesi.Length - 2 To nInsertIdx Step -1
                    P_UriKesi(ii + 1) = P_UriKesi(ii)
                Next
            End If
            '今の入金伝票の入力分をセット
            With P_UriKesi(nInsertIdx)
                ' The new slot takes the current payment's data number, slip number and slip date,
                ' with both amounts at zero.
                .Initialize()
                .NYK_DATA_NO = g_NykHd.DATA_NO
                .NYK_DEN_NO = g_NykHd.DEN_NO
                .NYK_DEN_YMD = g_NykHd.DEN_YMD
                .KESI_KIN = Decimal.Zero
                .KESI_KIN_Old = Decimal.Zero
            End With
            ' Returned by reference, so Read_UriKesiData stores it as the line's
            ' NykHitIdx_in_UriKesi.
            PO_InsertIdx = nInsertIdx

            nRtn = 0  '処理結果OK

        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        End Try
        Return nRtn
    End Function

    '	機能：Read_UriKesiDataの為のSQL文生成関数
    '
    '   引数：読込条件
    '
    '　復帰値：ＳＱＬ文
    '***********************************************************************************
    Private Function MakeSqlRead(ByVal PI_ReadJoken As gtypReadJoken) As String
        Dim sbSQL As New StringBuilder
        ' Holds a subquery listing the sales DATA_NOs already cleared by the current payment. It
        ' stays empty when g_NykHd.DATA_NO is 0, and that removes every OR branch built from it,
        ' both here and in MakeSql_BdKesiKbn.
        Dim sbJyoken_UriDataNoCollection As String = ""
        Dim sbJyoken_Bd_KesiKbn As String = ""

        '消込してある売上データを読み込む
        If g_NykHd.DATA_NO <> 0 Then
            'データNoが(入金データNo)を含む明細行を持つ伝票が存在するとき
            sbJyoken_UriDataNoCollection = _
                        MakeSql_UriDataNoCollection(g_NykHd.DATA_NO)
        End If
        'データNoが(入金データNo)を含む明細を除いた各明細の消込区分を集計するSQLの内、
        'SEQSK_CD と KEIJO_FL と条件で選択するように指定された消込区分 を実現させる
        'SQL文
        sbJyoken_Bd_KesiKbn = MakeSql_HdKesiKbn(MakeSql_BdKesiKbn(PI_ReadJoken, _
                                                 sbJyoken_UriDataNoCollection))

        ' The FROM clause nests three queries. MakeSql_BdKesiKbn gives one status per sales line.
        ' MakeSql_HdKesiKbn folds those into one status per slip as UD.KESI_KBN. This outer query
        ' joins that result back to the slips, their lines and each line's clearings.
        sbSQL.Length = 0
        sbSQL.AppendLine("SELECT ")
        sbSQL.AppendLine(" D11.DATA_NO, D11.DEN_YMD, D11.DEN_NO, D11.TOKSK_CD, ")
        sbSQL.AppendLine(" D11.GENKAKE_FL, D11.TAX_PROC_FL, ")
        sbSQL.AppendLine(" D11.JDATA_NO, D11.JYU_NO, D11.TAN_CD, D11.SIME_YMD, ")
        sbSQL.AppendLine(" D11.KEIJO_FL, D11.DEN_FL, D11.TENSO_FL, D11.SEIQ_FL, D11.CNTER, ")
        sbSQL.AppendLine(" D11.TOKSK_NM1 AS TOKSK_NM1, D11.TOKSK_NM2, ")
        sbSQL.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
        sbSQL.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
        ' A missing order header gives CNTER_Jyu -1, and missing names become empty strings, so
        ' the CStr calls in Read_UriKesiData do not meet DBNull. M01.KAZEI_RM is not wrapped this
        ' way, which is why Read_UriKesiData checks it.
        sbSQL.AppendLine(" ISNULL(D06.CNTER, -1) AS CNTER_Jyu, ")

        sbSQL.AppendLine(" D12.MEI_SEQ, D12.LINE_NO, D12.DENKU_CD, D12.HIN_CD, D12.HIN_NM1, D12.KIKAKU, ")
        sbSQL.AppendLine(" D12.SUR, D12.TANI_NM, D12.TANKA, D12.KIN, D12.ZEIOFF, D12.ZEI, D12.IKKATUZEI, ")
        sbSQL.AppendLine(" M01.KAZEI_RM, D12.ZEIRIT, ")
        sbSQL.AppendLine(" C06.DENKU_RM, C06.ZEIDEN_FL, ")
        ' ISNULL turns a line with no clearing record into NYK_DATA_NO 0 and KESI_KIN 0.
        ' Read_UriKesiData uses that 0 to skip adding a clearing entry.
        sbSQL.AppendLine(" ISNULL(D16.NYUKN_DATA_NO, 0) AS NYK_DATA_NO, ")
        sbSQL.AppendLine(" ISNULL(D16.KESI_KIN, 0) AS KESI_KIN, ")
        sbSQL.AppendLine(" ISNULL(D71.DEN_NO, 0) AS NYK_DEN_NO, ")
        sbSQL.AppendLine(" ISNULL(D71.DEN_YMD, '') AS NYK_DEN_YMD ")
        sbSQL.AppendLine("FROM ")
        '各モジュールで使う消込区分と条件の内容に相応した伝票をMakeSql_HdKesiKbnが
        '返してくるので、それと結合して消込区分と条件に合う伝票を抽出する
        sbSQL.AppendLine(" ( ")
        sbSQL.AppendLine(sbJyoken_Bd_KesiKbn)
        sbSQL.AppendLine(" ) AS UD ")

        sbSQL.AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
        sbSQL.AppendLine("  (UD.KAISYA_CD = D11.KAISYA_CD AND ")
        sbSQL.AppendLine("   UD.DATA_NO = D11.DATA_NO) ")
        sbSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        sbSQL.AppendLine("  (D11.KAISYA_CD = M32.KAISYA_CD AND ")
        sbSQL.AppendLine("   D11.TOKSK_CD = M32.TOKSK_CD) ")
        sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        sbSQL.AppendLine("  (D11.KAISYA_CD = M29.KAISYA_CD AND ")
        sbSQL.AppendLine("   D11.TAN_CD = M29.TAN_CD) ")
        sbSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
        sbSQL.AppendLine("  (D11.KAISYA_CD = D06.KAISYA_CD AND ")
        sbSQL.AppendLine("   D11.JDATA_NO = D06.JDATA_NO) ")
        ' The INNER JOINs to D12 and C06 drop lines without a body row or without a matching
        ' slip-type code. The LEFT JOINs to D16 and D71 keep uncleared lines, so there is one row
        ' per line per clearing record, or one row for a line with none.
        sbSQL.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
        sbSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
        sbSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")
        sbSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
        sbSQL.AppendLine("  (D12.KAISYA_CD = C06.KAISYA_CD AND ")
        sbSQL.AppendLine("   D12.DENKU_CD = C06.DENKU_CD) ")
        sbSQL.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        sbSQL.AppendLine("  (D12.KAISYA_CD = D16.KAISYA_CD AND ")
        sbSQL.AppendLine("   D12.DATA_NO = D16.DATA_NO AND ")
        sbSQL.AppendLine("   D12.MEI_SEQ = D16.MEI_SEQ) ")
        sbSQL.AppendLine(" LEFT JOIN D71_NYUKN_HD AS D71 ON ")
        sbSQL.AppendLine("  (D16.KAISYA_CD = D71.KAISYA_CD AND ")
        sbSQL.AppendLine("   D16.NYUKN_DATA_NO = D71.DATA_NO) ")
        sbSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON")
        sbSQL.AppendLine("  (D12.KAZEI_CD = M01.KAZEI)")
        sbSQL.AppendLine("WHERE ")
        ' When the collection exists, the status condition is put in parentheses and ORed with the
        ' list of slips this payment already cleared. Those slips then load whatever statuses the
        ' flags select.
        If sbJyoken_UriDataNoCollection <> "" Then
            sbSQL.AppendLine(" ( ")
        End If
        sbSQL.AppendLine(" C06.GENKAKE_FL = " & CStr(1) & " AND ")
        ' The three flags choose the allowed UD.KESI_KBN values. All three give IS NOT NULL. Two
        ' give a not-equal on the missing value. One gives an equality. None gives 1 = 0, which
        ' matches no row.
        If PI_ReadJoken.KesiKbn_Mi Then
            If PI_ReadJoken.KesiKbn_Itibu Then
                If PI_ReadJoken.KesiKbn_All Then
                    sbSQL.AppendLine(" UD.KESI_KBN IS NOT NULL ")
                Else
                    sbSQL.AppendLine(" UD.KESI_KBN <> " & CStr(genmKesiKbn.All) & " ")
                End If
            Else
                If PI_ReadJoken.KesiKbn_All Then
                    sbSQL.AppendLine(" UD.KESI_KBN <> " & CStr(genmKesiKbn.Itibu) & " ")
                Else
                    sbSQL.AppendLine(" UD.KESI_KBN = " & CStr(genmKesiKbn.Mi) & " ")
                End If
            End If
        Else
            If PI_ReadJoken.KesiKbn_Itibu Then
                If PI_ReadJoken.KesiKbn_All Then
                    sbSQL.AppendLine(" UD.KESI_KBN <> " & CStr(genmKesiKbn.Mi) & " ")
                Else
                    sbSQL.AppendLine(" UD.KESI_KBN = " & CStr(genmKesiKbn.Itibu) & " ")
                End If
            Else
                If PI_ReadJoken.KesiKbn_All Then
                    sbSQL.AppendLine(" UD.KESI_KBN = " & CStr(genmKesiKbn.All) & " ")
                Else
                    sbSQL.AppendLine(" 1 = 0 ")
                End If
            End If
        End If
        If sbJyoken_UriDataNoCollection <> "" Then
            sbSQL.AppendLine(" ) OR ( ")
            sbSQL.AppendLine(" C06.GENKAKE_FL = " & CStr(1) & " AND ")
            sbSQL.AppendLine(" UD.DATA_NO IN ")
            sbSQL.AppendLine(" ( ")
            sbSQL.AppendLine(sbJyoken_UriDataNoCollection)
            sbSQL.AppendLine(" ) ")
            sbSQL.AppendLine(" ) ")
        End If

        ' Sorting by slip first, then by line, then by payment date and payment number, keeps each
        ' slip's rows and each line's rows adjacent. Read_UriKesiData's control breaks and the
        ' insertion search rely on this.
        sbSQL.AppendLine("ORDER BY ")
        sbSQL.AppendLine(" D11.SIME_YMD, D11.DEN_YMD, D11.DATA_NO, ")
        sbSQL.AppendLine(" D12.LINE_NO, D12.MEI_SEQ, ")
        sbSQL.AppendLine(" D71.DEN_YMD, D16.NYUKN_DATA_NO ")

        Return sbSQL.ToString
    End Function
    '	機能：UriKesiData読み込み時に使うD16テーブル（SQL文)集計関数
    '        売上データNoごとに、
    '        売上データ構造体に指定してある条件を満たす売上明細SEQNOを集める
    '
    '   引数：１．MakeSqlReadに対する条件項目
    '        ２．Sql_UriDataNoCollection(入金データNo）対象とする入金データNo
    '
    '　復帰値：ＳＱＬ文
    '***********************************************************************************
    Private Function MakeSql_BdKesiKbn(ByVal PI_ReadJoken As gtypReadJoken, _
                                      ByVal PI_Sql_UriDataNoCollection As String) As String
        Dim sbSql As New StringBuilder

        sbSql.Length = 0
        ' Produces one row per sales line with MEI_KESI_KBN. The line's summed D16 amounts are
        ' compared with IKKATUZEI when C06.ZEIDEN_FL is 1, and with KIN otherwise. Equal gives
        ' All, zero gives Mi, and anything else gives Itibu. For example, KIN 1000 with clearings
        ' of 600 and 400 gives All, and 600 alone gives Itibu.
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ, ")
        sbSql.AppendLine(" (CASE C06.ZEIDEN_FL ")
        sbSql.AppendLine("   WHEN " & CStr(1) & " THEN ")
        sbSql.AppendLine("    CASE ")
        ' Equality is checked before zero, so a line whose amount is 0 and which has no clearing
        ' is rated All, as in Read_UriKesiData.
        sbSql.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = D12.IKKATUZEI THEN " & CStr(genmKesiKbn.All) & " ")
        sbSql.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = 0 THEN " & CStr(genmKesiKbn.Mi) & " ")
        sbSql.AppendLine("     ELSE " & CStr(genmKesiKbn.Itibu) & " ")
        sbSql.AppendLine("    END ")
        sbSql.AppendLine("   ELSE ")
        sbSql.AppendLine("    CASE ")
        sbSql.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = D12.KIN THEN " & CStr(genmKesiKbn.All) & " ")
        sbSql.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = 0 THEN " & CStr(genmKesiKbn.Mi) & " ")
        sbSql.AppendLine("     ELSE " & CStr(genmKesiKbn.Itibu) & " ")
        sbSql.AppendLine("    END ")
        sbSql.AppendLine("  END) AS MEI_KESI_KBN ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D11_URI_HD AS D11 ")
        sbSql.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
        sbSql.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
        sbSql.AppendLine("   D12.KAISYA_CD = '" & gstrKaiCd & "'")
        sbSql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
        sbSql.AppendLine("   C06.DENKU_CD = D12.DENKU_CD AND ")
        sbSql.AppendLine("   C06.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' An uncleared line keeps its row through the LEFT JOIN. Its SUM is NULL, which ISNULL
        ' turns into 0.
        sbSql.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        sbSql.AppendLine("   D16.DATA_NO = D12.DATA_NO AND ")
        sbSql.AppendLine("   D16.MEI_SEQ = D12.MEI_SEQ AND ")
        sbSql.AppendLine("   D16.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("WHERE ")

        If PI_Sql_UriDataNoCollection <> "" Then
            sbSql.AppendLine(" ( ")
        End If
        ' The normal branch requires the current payment's billing code, and requires
        ' D11.KEIJO_FL, D11.GENKAKE_FL and C06.GENKAKE_FL to equal 1. It also applies the optional
        ' date ranges.
        sbSql.AppendLine(" D11.SEQSK_CD = '" + ToSqlText(g_NykHd.SEQSK_CD.Trim) + "' AND ")
        sbSql.AppendLine(" D11.KEIJO_FL = " & CStr(1) & " AND ")
        sbSql.AppendLine(" D11.GENKAKE_FL = " & CStr(1) & " AND ")
        sbSql.AppendLine(" C06.GENKAKE_FL = " & CStr(1) & " AND ")
        ' A blank sales-date bound is left out. A filled bound is inclusive at both ends.
        If PI_ReadJoken.UriYmd_Fr.Trim <> "" Then
            sbSql.AppendLine(" D11.DEN_YMD >= '" & ToSqlText(PI_ReadJoken.UriYmd_Fr.Trim) & "' AND ")
        End If
        If PI_ReadJoken.UriYmd_To.Trim <> "" Then
            sbSql.AppendLine(" D11.DEN_YMD <= '" & ToSqlText(PI_ReadJoken.UriYmd_To.Trim) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_Fr.Trim <> "" Then
            sbSql.AppendLine(" D11.SIME_YMD >= '" & ToSqlText(Com06_DDto99(PI_ReadJoken.SimeYmd_Fr.Trim)) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_To.Trim <> "" Then
            sbSql.AppendLine(" D11.SIME_YMD <= '" & ToSqlText(Com06_DDto99(PI_ReadJoken.SimeYmd_To.Trim)) & "' AND ")
        End If
        ' This strict bound is always added. Slips whose closing date is on or before SeznYmd
        ' never come through the normal branch.
        sbSql.AppendLine(" D11.SIME_YMD > '" & ToSqlText(PI_ReadJoken.SeznYmd) & "' AND ")
        sbSql.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The OR branch also includes the slips already cleared by the current payment. Of the
        ' normal branch's filters, only C06.GENKAKE_FL and the company code apply to them.
        If PI_Sql_UriDataNoCollection <> "" Then
            sbSql.AppendLine(" ) OR ( ")
            sbSql.AppendLine(" D11.DATA_NO IN ")
            sbSql.AppendLine(" ( ")
            sbSql.AppendLine(PI_Sql_UriDataNoCollection)
            sbSql.AppendLine(" ) AND ")
            sbSql.AppendLine(" C06.GENKAKE_FL = " & CStr(1) & " AND ")
            sbSql.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) ")
        End If

        ' Grouping by the line key together with KIN, IKKATUZEI and ZEIDEN_FL lets those columns
        ' be used outside SUM in the CASE above.
        sbSql.AppendLine("GROUP BY ")
        sbSql.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ, ")
        sbSql.AppendLine(" D12.KIN, D12.IKKATUZEI, C06.ZEIDEN_FL ")
        Return sbSql.ToString
    End Function
    '	機能：MakeSqlRead()から使うＳＱＬ文集計関数
    '
    '   引数：MakeSql_BdKesiKbn()で返される（ExecuteAdapter用文字列）
    '　復帰値：ＳＱＬ文
    '***********************************************************************************
    Private Function MakeSql_HdKesiKbn(ByVal PI_Sql_BdKesiKbn As String) As String
        Dim sbSql As New StringBuilder

        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" UD.KAISYA_CD, UD.DATA_NO, ")
        ' Adds the line statuses of each slip. A sum equal to 2 times the line count gives All, 0
        ' gives Mi, and anything else gives Itibu. For example, statuses 2, 2 and 1 add up to 5
        ' against 6 and give Itibu.
        sbSql.AppendLine(" (CASE SUM(UD.MEI_KESI_KBN) ")
        sbSql.AppendLine("   WHEN COUNT(UD.MEI_SEQ) * " & CStr(genmKesiKbn.All) & " THEN " & CStr(genmKesiKbn.All) & " ")
        sbSql.AppendLine("   WHEN 0 THEN " & CStr(genmKesiKbn.Mi) & " ")
        sbSql.AppendLine("   ELSE " & CStr(genmKesiKbn.Itibu) & " ")
        sbSql.AppendLine("  END) AS KESI_KBN ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" ( ")
        sbSql.AppendLine(PI_Sql_BdKesiKbn)
        sbSql.AppendLine(" ) AS UD ")
        sbSql.AppendLine("GROUP BY ")
        sbSql.AppendLine(" UD.KAISYA_CD, UD.DATA_NO ")
        Return sbSql.ToString
    End Function
    '	機能：消込済データを読み込む時に、対象となる売上伝票を抽出する関数
    '
    '   引数：１．処理中の入金データNo
    '
    '　復帰値：ＳＱＬ文
    '***********************************************************************************
    Private Function MakeSql_UriDataNoCollection(ByVal PI_NykDataNo As Integer) As String
        Dim sbSQL As New StringBuilder

        sbSQL.Length = 0
        ' Returns subquery text, not data. It lists the distinct sales DATA_NOs that have any D16
        ' clearing for the given payment, and both SQL builders embed it inside IN ( ... ).
        sbSQL.AppendLine("SELECT ")
        sbSQL.AppendLine(" DISTINCT D16.DATA_NO ")
        sbSQL.AppendLine("FROM ")
        sbSQL.AppendLine(" D16_URI_KESI AS D16 ")
        sbSQL.AppendLine("WHERE ")
        sbSQL.AppendLine(" D16.NYUKN_DATA_NO = " & CStr(PI_NykDataNo) & " AND ")
        sbSQL.AppendLine(" D16.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return sbSQL.ToString
    End Function
    '***********************************************************************************
    ' 　機能：売上データヘッダ部コピ－関数
    '
    '   引数：コピー元,コピー先どちらもstructureで同じもの
    '
    '         エラーメッセージ
    '　復帰値：　　0  ：正常終了
    '      -255  ：例外エラー
    '***********************************************************************************
    Public Function CopyHdStruct(ByRef PI_HdStruct1 As gtypUriHd, _
                                 ByRef PO_HdStruct2 As gtypUriHd, _
                                 ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim ii As Integer

        Try
            'WS領域初期化
            PO_ErrMsg = ""

            '構造体の中のデータをコピー
            With PO_HdStruct2
                ' Initialize clears the target first, then every header field is copied. UriBd is
                ' re-dimensioned to the source's size without Preserve, so the target gets fresh
                ' line slots that CopyBdStruct fills, and it shares no line array with the source.
                .Initialize()
                .DATA_NO = PI_HdStruct1.DATA_NO             'データNo
                .DEN_YMD = PI_HdStruct1.DEN_YMD             '伝票日付
                .DEN_NO = PI_HdStruct1.DEN_NO              '伝票番号
                .TOKSK_CD = PI_HdStruct1.TOKSK_CD            '得意先コード
                .TOKSK_NM1 = PI_HdStruct1.TOKSK_NM1           '得意先名１
                .TOKSK_NM2 = PI_HdStruct1.TOKSK_NM2           '得意先名２
                .TOKSK_RM = PI_HdStruct1.TOKSK_RM            '得意先略名
                .GENKAKE_FL = PI_HdStruct1.GENKAKE_FL        '現金掛区分
                .TAX_PROC_FL = PI_HdStruct1.TAX_PROC_FL       '税処理区分
                .JDATA_NO = PI_HdStruct1.JDATA_NO            '受注データNo
                .JYU_NO = PI_HdStruct1.JYU_NO              '受注番号
                .TAN_CD = PI_HdStruct1.TAN_CD             '担当コード
                .TAN_RM = PI_HdStruct1.TAN_RM             '担当者略名
                .SIME_YMD = PI_HdStruct1.SIME_YMD            '締め日付
                .KEIJO_FL = PI_HdStruct1.KEIJO_FL           '計上区分
                .DEN_FL = PI_HdStruct1.DEN_FL             '伝票フラグ
                .TENSO_FL = PI_HdStruct1.TENSO_FL           '転送フラグ
                .SEIQ_FL = PI_HdStruct1.SEIQ_FL            '請求済フラグ
                .CNTER = PI_HdStruct1.CNTER              'カウンタ
                .CNTER_Jyu = PI_HdStruct1.CNTER_Jyu            'カウンタ
                .DenKin = PI_HdStruct1.DenKin               '売上金額
                .KonKesiKin = PI_HdStruct1.KonKesiKin          '今回消込金額
                .OtherKesiKin = PI_HdStruct1.OtherKesiKin        '他伝票書込消込金額
                .KesiRui = PI_HdStruct1.KesiRui             '消込累計額
                .KesiKbn = PI_HdStruct1.KesiKbn            '消込区分
                .HenkoFlg = PI_HdStruct1.HenkoFlg        '変更フラグ
                'コピー先の明細行数を変えている可能性があるので配列数設定
                ReDim .UriBd(PI_HdStruct1.UriBd.Length - 1)
            End With

            'ヘッダ配下の売上明細データ
            For ii = 1 To PI_HdStruct1.UriBd.Length - 1
                ' A failed line copy stops the loop and returns -255 with that line's message. Any
                ' later line slots keep their default values.
                If CopyBdStruct(PI_HdStruct1.UriBd(ii), PO_HdStruct2.UriBd(ii), PO_ErrMsg) <> 0 Then
                    '処理失敗
                    Exit Try
                End If
            Next

            nRtn = 0  '処理結果OK

        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        End Try
        Return nRtn
    End Function
    '***********************************************************************************
    ' 　機能：売上データ明細部コピ－関数
    '
    '   引数：コピー元,コピー先どちらもstructureで同じもの
    '
    '         エラーメッセージ
    '　復帰値：　　0  ：正常終了
    '      -255  ：例外エラー
    '***********************************************************************************
    Public Function CopyBdStruct(ByRef PI_BdStruct1 As gtypUriBd, _
                                 ByRef PO_BdStruct2 As gtypUriBd, _
                                 ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim ii As Integer

        Try
            'WS領域初期化
            PO_ErrMsg = ""

            '構造体の中のデータをコピー
            With PO_BdStruct2
                ' Initialize clears the target. The ReDim below then gives the target its own
                ' UriKesi array of the source's size, so later edits to one copy do not reach the
                ' other.
                .Initialize()
                .MEI_SEQ = PI_BdStruct1.MEI_SEQ         '明細SEQ
                .LINE_NO = PI_BdStruct1.LINE_NO         '行番号
                .DENKU_CD = PI_BdStruct1.DENKU_CD        '伝区コード
                .DENKU_RM = PI_BdStruct1.DENKU_RM        '伝区略名
                .ZEIDEN_FL = PI_BdStruct1.ZEIDEN_FL       '制伝フラグ
                .KAZEI_RM = PI_BdStruct1.KAZEI_RM        '課税区分
                .ZEIRIT = PI_BdStruct1.ZEIRIT          '税率
                .HIN_CD = PI_BdStruct1.HIN_CD          '品名コード
                .HIN_NM1 = PI_BdStruct1.HIN_NM1         '品名
                .KIKAKU = PI_BdStruct1.KIKAKU          '規格
                .SUR = PI_BdStruct1.SUR             '数量
                .TANI_NM = PI_BdStruct1.TANI_NM        '単位
                .TANKA = PI_BdStruct1.TANKA          '単価
                .KIN = PI_BdStruct1.KIN             '金額
                .ZEIOFF = PI_BdStruct1.ZEIOFF         '外税額
                .ZEI = PI_BdStruct1.ZEI             '内税額
                .IKKATUZEI = PI_BdStruct1.IKKATUZEI       '一括税額
                .MeiKin = PI_BdStruct1.MeiKin          '明細金額
                .KonKesiKin = PI_BdStruct1.KonKesiKin      '今回消込金額
                .OtherKesiKin = PI_BdStruct1.OtherKesiKin    '他伝票書込済消込金額
                .KesiRui = PI_BdStruct1.KesiRui         '消込累計額
                .KesiKbn = PI_BdStruct1.KesiKbn        '消込区分
                .HenkoFlg = PI_BdStruct1.HenkoFlg       '変更フラグ
                ' The link index is copied unchanged. It stays valid because UriKesi is rebuilt
                ' below with the same size and order.
                .NykHitIdx_in_UriKesi = PI_BdStruct1.NykHitIdx_in_UriKesi

                '■コピー元の配列数と違う可能性があるので配列数を設定
                ReDim .UriKesi(PI_BdStruct1.UriKesi.Length - 1)
                ' Copies each clearing record field by field, including KESI_KIN_Old, so the copy
                ' still knows the amount that was loaded.
                For ii = 1 To PI_BdStruct1.UriKesi.Length - 1
                    With .UriKesi(ii)
                        .Initialize()
                        .NYK_DATA_NO = PI_BdStruct1.UriKesi(ii).NYK_DATA_NO        '入金データNo
                        .NYK_DEN_NO = PI_BdStruct1.UriKesi(ii).NYK_DEN_NO          '入金伝票番号
                        .NYK_DEN_YMD = PI_BdStruct1.UriKesi(ii).NYK_DEN_YMD        '入金伝票日付
                        .KESI_KIN = PI_BdStruct1.UriKesi(ii).KESI_KIN              '消込金額
                        .KESI_KIN_Old = PI_BdStruct1.UriKesi(ii).KESI_KIN_Old      '読込時の消込金額
                    End With
                Next
            End With

            nRtn = 0  '処理結果OK

        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        End Try
        Return nRtn
    End Function
    '***********************************************************************************
    ' 　機能：入金消込データを記憶構造物から更新する
    '
    '   引数：PI_UriHd      ：売上データストラクチャー
    '
    '         PI_MntYmd     ：登録年月日
    '
    '　復帰値：　　0  ：正常終了
    '      -200  ：入金データ他更新中
    '      -210  ：売上データ削除済み
    '      -255  ：例外エラー
    '***********************************************************************************
    Public Function UpdateDbFromArray(ByRef PI_UriHd() As gtypUriHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim nResult As Integer
        Dim bRollBackFlg As Boolean = False '　異常終了時のRoll Back指示
        Dim ii As Integer

        Try
            PO_ErrMsg = ""
            'TRANSACTION開始
            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after the transaction has started, so Finally rolls back on every exit
            ' between here and Commit, including exceptions.
            bRollBackFlg = True
            '入金データヘッダをロック
            With g_NykHd
                ' Locks the current payment header first. A lock result of -150 is returned as
                ' -200, -100 and 0 continue, and any other code returns -255 with the lock's
                ' message.
                nResult = m_clsNyk.Lock_D71_NYUKN_HD(gstrKaiCd, _
                                                     .DATA_NO, _
                                                     PO_ErrMsg, -1)
            End With
            Select Case nResult
                Case -150  '他更新中による処理失敗
                    nRtn = -200
                    Exit Try
                Case -100, 0
                    '処理なし
                Case Else
                    Exit Try
            End Select
            '元の値からUpdate（Insert)してあるのと同時にD16をUpdate(Insert)する
            For ii = 1 To PI_UriHd.Length - 1
                ' Only headers and lines with HenkoFlg set are written. Each changed line works on
                ' the current payment's slot at NykHitIdx_in_UriKesi, which Read_UriKesiData
                ' leaves nonzero.
                With PI_UriHd(ii)
                    '伝票の中の変更があるとき
                    If .HenkoFlg Then
                        Dim jj As Integer
                        '売上伝票の明細を順に 読む
                        For jj = 1 To .UriBd.Length - 1
                            '明細内容が変わっているとき
                            If .UriBd(jj).HenkoFlg Then
                                '今回この明細に対する入金が一つもないとき
                                If .UriBd(jj).KonKesiKin = Decimal.Zero Then
                                    'これまで入力されていて今回削除されたとき、
                                    'NYK_DATA_NO、 MEI_SEQ が同じキーの入金消込
                                    'データが存在すれば必ず削除すべきである。
                                    nResult = _
                                        m_clsNyk.Delete_D16_URI_KESI(gstrKaiCd, _
                                               .DATA_NO, .UriBd(jj).MEI_SEQ, _
                                               .UriBd(jj).UriKesi(.UriBd(jj).NykHitIdx_in_UriKesi). _
                                               NYK_DATA_NO, PO_ErrMsg)
                                    If nResult = 0 Then
                                        '入金消込データ削除成功
                                    Else
                                        '失敗=> Errmsgセット済み(Delete_D16_URI_KESI実行時)
                                        Exit Try
                                    End If
                                Else
                                    '金額が残っているとき
                                    '売上伝票明細をロックして伝票が変わっていないか確かめる
                                    nResult = Lock_D11_URI_HD_with_BD(gstrKaiCd, _
                                                                 .DATA_NO, _
                                                                 .UriBd(jj).MEI_SEQ, _
                                                                 PO_ErrMsg)
                                    Select Case nResult
                                        Case -180, -170
                                            '売上データが伝票ごと、または明細が削除されている場合
                                            nRtn = -210
                                            Exit Try
                                        Case 0
                                            '処理なし(ロック成功)D16を更新する
                                        Case Else
                                            'Lock_D11_URI_HD_with_BD 処理失敗
                                            'その時のErrMsgはそのまま
                                            Exit Try
                                    End Select

                                    ' The row is first updated to KonKesiKin. A return of -150 is
                                    ' taken to mean the row does not exist, and the same key and
                                    ' amount are then inserted. Any other nonzero result from
                                    ' either call ends the run and rolls everything back.
                                    nResult = _
                                           m_clsNyk.Update_D16_URI_KESI(gstrKaiCd, _
                                                    .DATA_NO, .UriBd(jj).MEI_SEQ, _
                                                    .UriBd(jj).UriKesi(.UriBd(jj).NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                    .UriBd(jj).KonKesiKin, PI_MntYmd, _
                                                    PO_ErrMsg)
                                    If nResult = -150 Then
                                        '売上伝票に対し入金消込データが存在しない場合
                                        'Addする
                                        nResult = _
                                             m_clsNyk.Insert_D16_URI_KESI(gstrKaiCd, _
                                                   .DATA_NO, .UriBd(jj).MEI_SEQ, _
                                                   .UriBd(jj).UriKesi(.UriBd(jj).NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                   .UriBd(jj).KonKesiKin, PI_MntYmd, PO_ErrMsg)
                                        If nResult <> 0 Then
                                            Exit Try
                                        End If
                                    ElseIf nResult <> 0 Then
                                        Exit Try
                                    End If
                                End If
                            End If
                        Next
                    End If
                End With
            Next

            '入金消込データの登録更新処理成功
            gcnnMain.Commit()
            ' Cleared after Commit, so Finally does not try to roll back work that is already
            ' committed.
            bRollBackFlg = False
            nRtn = 0   '処理結果OK

        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        Finally
            ' Reached with the flag set on every failure after BeginTrans, so the payment lock,
            ' the sales-slip locks and any D16 changes are undone together.
            If bRollBackFlg Then
                gcnnMain.RollBack()
                bRollBackFlg = False
            End If
        End Try
        Return nRtn
    End Function
    '***********************************************************************************
    ' 　機能：Lock_D11_URI_HD_with_BD 処理関数
    '
    '   引数：会社コード、売上データNo、明細SEQ、エラーメッセージ
    '
    '　復帰値：　　0  ：正常終了
    '      -170  ：売上データ削除済み
    '      -180  ：売上明細削除済み
    '      -255  ：ロック失敗・例外エラー
    '***********************************************************************************
    Private Function Lock_D11_URI_HD_with_BD(ByVal PI_KaisyaCd As String, _
                                             ByVal PI_DataNo As Integer, _
                                             ByVal PI_MeiSeq As Integer, _
                                             ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255

        Dim ErrCd As Com01Def.Com01Err
        Dim sbSQL As New System.Text.StringBuilder
        Dim spaWk As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '売上データロック
            sbSQL.Length = 0
            ' UPDLOCK holds the sales header row until the caller's transaction ends. The body is
            ' LEFT JOINed with MEI_SEQ in the ON clause, so a header whose line is gone still
            ' returns a row with MEI_SEQ 0, while a missing header returns no row at all.
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" D11.DATA_NO, ")
            sbSQL.AppendLine(" ISNULL(D12.MEI_SEQ, 0) AS MEI_SEQ ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D11_URI_HD AS D11 WITH (UPDLOCK) ")
            sbSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            sbSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            sbSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO AND ")
            sbSQL.AppendLine("   D12.MEI_SEQ = " & CStr(PI_MeiSeq) & ") ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D11.DATA_NO = " & CStr(PI_DataNo) & " AND ")
            sbSQL.AppendLine(" D11.KAISYA_CD = '" & ToSqlText(PI_KaisyaCd) & "' ")

            spaWk = New DataSet
            ErrCd = gcnnMain.ExecuteAdapter(sbSQL.ToString, spaWk, "")
            ' LockErr returns -255 with a busy message. Ok with MEI_SEQ 0 returns -180. Inv
            ' returns -170. Any other code returns -255. Only Ok with a nonzero MEI_SEQ reaches
            ' the 0 return.
            Select Case ErrCd
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(売上データボディ　データNo[" & CStr(PI_DataNo) & _
                                                    "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    If CInt(spaWk.Tables(0).Rows(0)("MEI_SEQ")) = 0 Then
                        '他端末で明細だけ削除された場合
                        nRtn = -180
                        PO_ErrMsg = "対象の売上明細は他端末もしくは自端末により削除されています。" & vbCrLf & _
                                    "(売上データボディ　データNo[" & CStr(PI_DataNo) & _
                                                        "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.Inv
                    '売上データがない場合
                    nRtn = -170
                    PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Try
                Case Else
                    '処理失敗
                    PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                                "(売上データボディ　データNo[" & CStr(PI_DataNo) & _
                                                    "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                    Exit Try
            End Select

            '処理終了
            nRtn = 0

        Catch ex As Exception
            Dim stkThis As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stkThis.GetMethod().ReflectedType.ToString + vbCrLf + stkThis.GetMethod().Name
        Finally
            Try
                If Not spaWk Is Nothing Then
                    spaWk.Dispose()
                    spaWk = Nothing
                End If
            Catch ex As Exception
                '２重Disposeの可能性があるのでそのまま流す
            End Try
        End Try
        Return nRtn
    End Function
    '	機能：SQL文字列リテラル用に単一引用符をエスケープする
    Private Function ToSqlText(ByVal PI_Value As String) As String
        ' Doubles each single quote, so the value can sit inside a quoted SQL literal. For
        ' example, A'B becomes A''B.
        Return Replace(PI_Value, "'", "''")
    End Function
End Module
