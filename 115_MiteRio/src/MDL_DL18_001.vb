' Holds the print conditions and the data loading for the DL18 invoice print. Settings are kept in
' the Joken structure and in the operation-info store. Before any query runs, m_dtPrintOn must
' list the target SEQSK_CD values. GetData_Seiqsyo then runs the customer-info, sales and optional
' payment queries into the shared DataSet m_dsSeq, reporting progress and checking for cancel
' through m_frmSyori after each stage. It ends by building one header row per slip in SeqskDen.
' GetData_R12 adds per-tax-code totals to the same DataSet. The two UpdateFl functions set SEIQ_FL
' on the customer master inside one transaction.
Option Strict Off
Option Explicit On

Imports System.Text
Imports FKDef
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win
Imports VBReport
Imports VBReport.Document
Imports GrapeCity.Win.Input
Imports VBReport.ChartDocument
Imports Com
Imports GrapeCity.Win.MultiRow

Module MDL_DL18_001

    ''' <summary>
    ''' Screen conditions and print options for this print, read through the module-level m_Joken by
    ''' the query builders below. The defaults in Initialize and the stored operation settings
    ''' decide each value.
    ''' </summary>
    Public Structure Joken
        '条件画面
        Public SimeYmd As String
        ''' <summary>
        ''' Closing date as entered here; the queries below filter on FK26.gusrFK26_Joken.SimeYmd,
        ''' not on this field.
        ''' </summary>
        Public HakkoKbn As FK26.enmFk26HakkoKbn
        Public HakkoYmd As String
        Public Sort As enmSort
        Public onlyPreSime As Boolean
        ''' <summary>
        ''' When True, every query adds a filter keeping only customers whose WR_USER_NAME is
        ''' neither '' nor '9'.
        ''' </summary>
        Public WRRenkeiOnly As Boolean
        '印字オプション
        Public injiKubunKisai As Boolean        '区分別記載印字有無
        Public injiTaxInvoiceNm As Boolean      '適格請求書登録番号名印字有無
        ''' <summary>
        ''' When True, GetData_Seiqsyo loads the payment table; when False an empty placeholder
        ''' table is used instead.
        ''' </summary>
        Public injiNykMei As Boolean            '入金明細データ印字有無
        ''' <summary>
        ''' When True, the sales query also admits lines with DENKU_CD '590' even if their slip
        ''' category is not flagged GENKAKE_FL = 1.
        ''' </summary>
        Public injiTekiyo As Boolean            '摘要印字有無
        Public injiUriGokei As Boolean          '売上合計印字有無
        Public injiHakkoYmd As Boolean          '発行日印字有無
        Public injiSeqskAdr As Boolean          '請求先住所印字有無
        Public injiHinCd As Boolean             '品名コード印字フラグ
        Public injiHinNm2 As Boolean            '商品名２品名印字フラグ
        Public tokuisakiBetu As Boolean
        ''' <summary>
        ''' Persisted as its integer value under KO_SORT, so the member order of enmKoSort must not
        ''' change.
        ''' </summary>
        Public koSort As enmKoSort
        Public gokeiUriOnly As Boolean
        Public FuyoFukumu As Boolean            '付帯費用を含む
        ''' <summary>
        ''' Persisted as an integer under JOGAI; if the stored text fails to parse, the value set
        ''' before ReadUnyo_Kyoyu is kept.
        ''' </summary>
        Public Jogai As FK26.enmFk26Jogai
        '小数点第１位が０の場合の印字指定
        Public SurInjiDecZero As enmInjiDecimalZero
        ''' <summary>
        ''' These three are stored as integers 0 to 2 and read back by assigning the stored text
        ''' straight to the enum.
        ''' </summary>
        Public JurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        '売上集計TBL
        Public NyukinGrpKbn As String           '入金集計区分(1:現金・手形の場合の集計条件と一致 2:帳合の場合の集計条件と一致 )
        Public SeqskCd As String                '請求先コード
        Public TokskBnrCd1 As String            '得意先分類コード1
        Public TanCd As String                  '担当者コード
        Public JigyouCd As String               '事業所コード
        '共有情報
        Public ZenkaiPrinter As String
        Public YousiSize As String
        Public YohakuTop As Integer
        Public YohakuLeft As Integer

        '============================================================
        ' [　機　能　] 構造体の初期値を設定する
        ' [　戻り値　] なし
        ' [　備　考　] 
        '============================================================
        Public Sub Initialize()
            ' Defaults are set before ReadUnyo_Kyoyu so that settings whose stored text cannot be
            ' converted (Jogai and the three decimal-zero options) keep these values. The boolean
            ' print options are all overwritten by the call.
            SimeYmd = ""
            HakkoKbn = FK26.enmFk26HakkoKbn.Unissued
            HakkoYmd = ""
            Sort = MDL_DL18_001.enmSort.SeqskCd
            onlyPreSime = True
            WRRenkeiOnly = False
            '
            injiKubunKisai = False
            injiTaxInvoiceNm = False
            injiNykMei = False
            injiTekiyo = False
            injiUriGokei = False
            injiHakkoYmd = False
            injiSeqskAdr = False
            injiHinCd = True
            injiHinNm2 = True
            tokuisakiBetu = False
            koSort = enmKoSort.TokskYmd
            gokeiUriOnly = False
            FuyoFukumu = False
            Jogai = FK26.enmFk26Jogai.None
            SurInjiDecZero = enmInjiDecimalZero.Space
            JurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            ' ReadUnyo_Kyoyu writes into m_Joken, not into this instance by name. The stored
            ' options therefore land in these fields only when Initialize is called on m_Joken
            ' itself.
            Call MDL_DL18_001.ReadUnyo_Kyoyu()

            ' These filter codes and the printer and margin fields are reset after the stored
            ' options are read, so no stored value survives for them.
            NyukinGrpKbn = ""
            SeqskCd = ""
            TokskBnrCd1 = ""
            TanCd = ""
            '事業所コード
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' Which branch runs depends on the system-wide initial-office setting. Either the
                ' login office is preselected, or the empty string stands for no office chosen.
                JigyouCd = gstrInpJigyou  'ログインユーザーの事業所コード
            Else
                JigyouCd = ""   '事業所選択なし
            End If

            ZenkaiPrinter = ""
            YousiSize = ""
            YohakuTop = 0
            YohakuLeft = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Saved and read back as 0 or 1 through CStr and CInt under KO_SORT.
    ''' </summary>
    Public Enum enmKoSort
        TokskYmd
        YmdToksk
    End Enum

    Public Enum enmSort
        SeqskCd
        SeqskKm
    End Enum

    ''' <summary>
    ''' Embedded as a literal number in the SELECT lists, so sales rows carry DATA_KBN 0 and payment
    ''' rows 1.
    ''' </summary>
    Public Enum enmDataKbn
        Uriage = 0
        Nyukin = 1
    End Enum

    ''' <summary>
    ''' Nasi = 0, Zero = 1, Space = 2; these integers are what WriteUnyo_Kyoyu stores.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi = 0
        Zero
        Space
    End Enum

    ''' <summary>
    ''' Shared result set for this print, holding SeqInfo, SeqUriage, SeqNyukin, SeqskDen and
    ''' SeqR12. Each loader removes its own table before refilling it, so repeated runs replace the
    ''' old data.
    ''' </summary>
    Public m_dsSeq As New DataSet
    ''' <summary>
    ''' Rows of the customers to print; every query and UpdateFl_SEIQ_FL read its SEQSK_CD column.
    ''' </summary>
    Public m_dtPrintOn As DataTable
    ''' <summary>
    ''' Points at the SeqskDen table last built by GetData_Seiqsyo.
    ''' </summary>
    Public m_dtSeqskDen As DataTable

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure or cancel, with the reason in PO_ErrMsg. The
    ''' stages run in a fixed order: customer info, sales, then payments or a placeholder. Only
    ''' after these is SeqskDen built, because it reads both SeqUriage and SeqNyukin. Each stage is
    ''' followed by one CountUp and a cancel check.
    ''' </summary>
    Public Function GetData_Seiqsyo(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""
            ' The bar is set up once here; four CountUp(0) calls follow, one after each stage.
            Call m_frmSyori.SetBarValue(4, 0, 0)

            'データを取得する
            If GetData_Seiqsyo_SeqInfo(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the form process the cancel button click before CancelClicked is
            ' tested.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If GetData_Seiqsyo_Uriage(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If m_Joken.injiNykMei = True Then
                If GetData_Seiqsyo_Nyukin(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            Else
                Try
                    ' Tables.Remove throws when the table is absent, as on the first run; the
                    ' empty Catch lets that case pass.
                    m_dsSeq.Tables.Remove("SeqNyukin")
                Catch ex As Exception
                End Try
                '入金明細データを印字しない場合は仮データを作成する
                m_dsSeq.Tables.Add(New DataTable("SeqNyukin"))
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'データ区分ごとのDENを作成して整列する
            Dim dtSeqskDen As DataTable
            ' SeqskDen keeps one row per slip header, taken from the detail-level sales and
            ' payment rows. DATA_KBN tells the two sources apart.
            Dim dtTemp As DataTable
            dtSeqskDen = New DataTable()
            dtSeqskDen.TableName = "SeqskDen"
            dtSeqskDen.Columns.Add("DATA_KBN", GetType(Decimal))
            dtSeqskDen.Columns.Add("SEQSK_CD", GetType(String))
            dtSeqskDen.Columns.Add("TOKSK_CD", GetType(String))
            dtSeqskDen.Columns.Add("TOKSK_NM1", GetType(String))
            dtSeqskDen.Columns.Add("TOKSK_NM2", GetType(String))
            dtSeqskDen.Columns.Add("DATA_NO", GetType(Decimal))
            dtSeqskDen.Columns.Add("DEN_YMD", GetType(String))
            dtSeqskDen.Columns.Add("DEN_NO", GetType(Decimal))
            ' Pass 0 copies sales and pass 1 copies payments, so all sales headers precede all
            ' payment headers. Within each pass the rows keep the query order (date ascending,
            ' DATA_NO descending).
            For ii = 0 To 1
                If ii = 0 Then
                    ' ToTable with True keeps only distinct combinations of the listed columns. A
                    ' sales slip with three detail lines therefore yields one row here.
                    dtTemp = m_dsSeq.Tables("SeqUriage").DefaultView.ToTable(True, "DATA_KBN", "SEQSK_CD", "TOKSK_CD", "TOKSK_NM1", "TOKSK_NM2", "DATA_NO", "DEN_YMD", "DEN_NO")
                Else
                    ' The placeholder table has no columns, so ToTable on it would fail. Leaving
                    ' the loop on zero rows avoids that, and also skips a real payment table that
                    ' returned no rows.
                    If m_dsSeq.Tables("SeqNyukin").Rows.Count = 0 Then Exit For
                    dtTemp = m_dsSeq.Tables("SeqNyukin").DefaultView.ToTable(True, "DATA_KBN", "SEQSK_CD", "TOKSK_CD", "TOKSK_NM1", "TOKSK_NM2", "DATA_NO", "DEN_YMD", "DEN_NO")
                End If
                For ij = 0 To dtTemp.Rows.Count - 1
                    Dim drNew As DataRow = dtSeqskDen.NewRow
                    drNew("DATA_KBN") = dtTemp.Rows(ij)("DATA_KBN")
                    drNew("SEQSK_CD") = dtTemp.Rows(ij)("SEQSK_CD")
                    drNew("TOKSK_CD") = dtTemp.Rows(ij)("TOKSK_CD")
                    drNew("TOKSK_NM1") = dtTemp.Rows(ij)("TOKSK_NM1")
                    drNew("TOKSK_NM2") = dtTemp.Rows(ij)("TOKSK_NM2")
                    drNew("DATA_NO") = dtTemp.Rows(ij)("DATA_NO")
                    drNew("DEN_YMD") = dtTemp.Rows(ij)("DEN_YMD")
                    drNew("DEN_NO") = dtTemp.Rows(ij)("DEN_NO")
                    dtSeqskDen.Rows.Add(drNew)
                Next
            Next
            '
            Try
                ' Removal first is needed because adding a second table named SeqskDen to the
                ' DataSet would throw.
                m_dsSeq.Tables.Remove("SeqskDen")
            Catch ex As Exception
            End Try
            m_dsSeq.Tables.Add(dtSeqskDen)
            m_dtSeqskDen = dtSeqskDen

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' method after the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try
        GetData_Seiqsyo = intRet
    End Function

    '請求情報データ取得SQL作成関数
    Private Function GetData_Seiqsyo_SeqInfo(ByRef PO_ErrMsg As String) As Integer
        ' Loads one row per target customer with its master data, plus the company, the sales
        ' staff name, the office print texts and up to four bank accounts. Returns 0 on success or
        ' -255 with PO_ErrMsg set.
        Dim SQL As New StringBuilder()
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            '請求先情報SQL
            SQL.Length = 0
            ' The SELECT list ends with TAN_NM, which has no trailing comma. The account columns
            ' generated in the loop can therefore all end with a comma.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" SQ.TOKSK_CD AS SEQSK_CD, ")
            SQL.AppendLine(" SQ.TOKSK_NM1 AS SEQSK_NM1, ")
            SQL.AppendLine(" SQ.TOKSK_NM2 AS SEQSK_NM2, ")
            SQL.AppendLine(" SQ.TOKSK_RM AS SEQSK_RM, ")
            SQL.AppendLine(" SQ.KEISYO_NM AS SEQSK_KEISYO_NM, ")
            SQL.AppendLine(" SQ.POST_NO AS SEQSK_POST_NO, ")
            SQL.AppendLine(" SQ.ADR1 AS SEQSK_ADR1, ")
            SQL.AppendLine(" SQ.ADR2 AS SEQSK_ADR2, ")
            SQL.AppendLine(" SQ.GAIKOKU_FL AS GAIKOKU_FL, ")
            SQL.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            SQL.AppendLine(" CO.POST_NO AS KAISYA_POST_NO, ")
            SQL.AppendLine(" CO.ADR1 AS KAISYA_ADR1, ")
            SQL.AppendLine(" CO.ADR2 AS KAISYA_ADR2, ")
            SQL.AppendLine(" CO.TELNO AS KAISYA_TELNO, ")
            SQL.AppendLine(" CO.FAXNO AS KAISYA_FAXNO, ")
            SQL.AppendLine(" CO.TAXINVOICE_NO AS KAISYA_TAXINVOICE_NO, ")
            SQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
            ' For ii = 1 this emits KZ1.KOZA_NM AS KOZA_NM_1 and so on up to suffix 4. The aliases
            ' KZ1 to KZ4 must match the joins built in the second loop.
            For ii = 1 To 4
                SQL.AppendLine(" IsNull(KZ" & ii & ".KOZA_NM, '') AS KOZA_NM_" & ii & ", ")
                SQL.AppendLine(" IsNull(KZ" & ii & ".KOZA_SYU, '') AS KOZA_SYU_" & ii & ", ")
                SQL.AppendLine(" IsNull(KZ" & ii & ".KOZA_NO, '') AS KOZA_NO_" & ii & ", ")
            Next
            SQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" M32_TOKSK AS SQ ")
            ' The company join uses a constant condition, so every row carries the same company
            ' columns. No rows return if the company record is missing.
            SQL.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = SQ.EIG_TNT_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = SQ.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Each KZn joins on the office's KOZA_CD_n column. IsNull in the SELECT turns missing
            ' accounts into empty strings.
            For ii = 1 To 4
                SQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ" & ii & " ON KZ" & ii & ".KOZA_CD = JG.KOZA_CD_" & ii & " AND KZ" & ii & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            SQL.AppendLine("WHERE ")
            '請求先コード抽出条件作成
            Dim strSeqskCdJoken As String = ""
            ' Builds the inner part of an IN list. Codes A01 and B'2 become A01','B''2, and the
            ' quotes around it are added below. Doubling single quotes keeps a code with an
            ' apostrophe inside its literal. With no rows the list becomes IN (''), which matches
            ' only an empty code.
            For ib = 0 To m_dtPrintOn.Rows.Count - 1
                If ib = 0 Then
                    strSeqskCdJoken = Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                Else
                    strSeqskCdJoken = strSeqskCdJoken & "','" & Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                End If
            Next
            SQL.AppendLine(" (SQ.TOKSK_CD IN ('" & strSeqskCdJoken & "')) AND  ")

            ' The comparison is SQL <>, so customers whose WR_USER_NAME is NULL are also excluded,
            ' since NULL <> '' is not true.
            If m_Joken.WRRenkeiOnly = True Then
                SQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                SQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            SQL.AppendLine(" SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" ORDER BY SQ.TOKSK_CD ASC ")

            Try
                ' Same remove-then-fill pattern as the other loaders, so the adapter fills a fresh
                ' SeqInfo table each time.
                m_dsSeq.Tables.Remove("SeqInfo")
            Catch ex As Exception
            End Try

            ' Here any nonzero result counts as failure, whereas the sales and payment loaders
            ' treat only negative results as failure.
            If gcnnMain.ExecuteAdapter(SQL.ToString, m_dsSeq, "SeqInfo") <> 0 Then
                PO_ErrMsg = "請求先情報等のデータ読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try
        GetData_Seiqsyo_SeqInfo = intRet
    End Function

    '売上データ取得SQL作成関数
    Private Function GetData_Seiqsyo_Uriage(ByRef PO_ErrMsg As String) As Integer
        ' Loads sales detail lines, one row per slip line, for the target invoice customers on the
        ' closing date. It joins customer, delivery, category, tax, item and customer-specific
        ' print-name data. Returns 0 or -255 with PO_ErrMsg.
        Dim SQL As New StringBuilder()
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            '売上データSQL
            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" H.SEQSK_CD, ")
            ' The enum concatenates as its number, producing the text 0 AS DATA_KBN.
            SQL.AppendLine(enmDataKbn.Uriage & " AS DATA_KBN, ")
            SQL.AppendLine(" H.DEN_YMD, ")
            SQL.AppendLine(" H.DEN_NO, ")
            SQL.AppendLine(" H.DATA_NO, ")
            SQL.AppendLine(" B.LINE_NO, ")
            SQL.AppendLine(" H.TOKSK_CD, ")
            SQL.AppendLine(" H.TOKSK_NM1, ")
            SQL.AppendLine(" H.TOKSK_NM2, ")
            SQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            SQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            SQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            SQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            SQL.AppendLine(" H.NOUNYU_NM1, ")
            SQL.AppendLine(" H.NOUNYU_NM2, ")
            SQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO, ")
            SQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
            SQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
            SQL.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
            SQL.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
            SQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            SQL.AppendLine(" H.TEKI_NM1, ")
            SQL.AppendLine(" H.TEKI_NM2, ")
            SQL.AppendLine(" H.TAX_PROC_FL, ")
            SQL.AppendLine(" H.BUSYO_NM, ")
            SQL.AppendLine(" H.KENMEI, ")
            SQL.AppendLine(" B.JYU_NO, ")
            SQL.AppendLine(" B.DENKU_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            SQL.AppendLine(" B.HIN_NM1, ")
            SQL.AppendLine(" B.KIKAKU, ")
            SQL.AppendLine(" B.TANKA_FL, ")
            SQL.AppendLine(" B.CASE_SUR, ")
            SQL.AppendLine(" B.SUR, ")
            SQL.AppendLine(" B.JUR, ")
            SQL.AppendLine(" B.TANI_NM, ")
            SQL.AppendLine(" B.TANKA, ")
            SQL.AppendLine(" B.KIN, ")
            SQL.AppendLine(" B.ZEIOFF, ")
            SQL.AppendLine(" B.IKKATUZEI, ")
            SQL.AppendLine(" B.BIKOU, ")
            SQL.AppendLine(" B.BIKOU2, ")
            SQL.AppendLine(" B.KAZEI_CD, ")
            SQL.AppendLine(" B.ZEIRIT, ")
            SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            SQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            SQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")
            SQL.AppendLine(" IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            SQL.AppendLine(" IsNull(HN.CASE_TANI_NM, '') AS CASE_TANI_NM, ")
            SQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            SQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            SQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D11_URI_HD AS H ")
            ' TK is the ordering customer of the slip and SQ the invoice customer; both are inner
            ' joins, so slips whose customer record is missing are dropped.
            SQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Only the tax header rows with ZEIBUN = 1 are joined, supplying KAZEI_RM and
            ' ZEIRIT_KBN.
            SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & 1 & " ")
            SQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The customer-specific item print names are optional; without a match OUTHIN_CD and
            ' the names come back as empty strings.
            SQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("WHERE ")
            '請求先コード抽出条件作成
            Dim strSeqskCdJoken As String = ""
            For ib = 0 To m_dtPrintOn.Rows.Count - 1
                If ib = 0 Then
                    strSeqskCdJoken = Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                Else
                    strSeqskCdJoken = strSeqskCdJoken & "','" & Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                End If
            Next
            SQL.AppendLine(" (H.SEQSK_CD IN ('" & strSeqskCdJoken & "')) AND  ")
            If m_Joken.WRRenkeiOnly = True Then
                SQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                SQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            ' Only slips with KEIJO_FL = 1 are read.
            SQL.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")
            ' The closing date comes from the FK26 condition structure, converted by Com06_DDto99,
            ' and is compared as a quoted string.
            SQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(FK26.gusrFK26_Joken.SimeYmd) & "' AND ")
            ' Because GENKAKE_FL is tested in WHERE, the LEFT JOIN to DN acts as an inner join.
            ' Lines whose category has no DN row are dropped, except code '590' when injiTekiyo is
            ' on.
            If m_Joken.injiTekiyo = True Then
                SQL.AppendLine(" (DN.GENKAKE_FL = " & 1 & " OR B.DENKU_CD = '590') AND ")
            Else
                SQL.AppendLine(" DN.GENKAKE_FL = " & 1 & " AND ")
            End If
            ' Category '591' is excluded in every case, including when injiTekiyo admits '590'.
            SQL.AppendLine(" B.DENKU_CD <> '591' AND ")
            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" ORDER BY ")
            ' SeqskDen is built from this order, so its sales headers run by date ascending and,
            ' within a date, newest DATA_NO first.
            SQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ")

            Try
                m_dsSeq.Tables.Remove("SeqUriage")
            Catch ex As Exception
            End Try

            If gcnnMain.ExecuteAdapter(SQL.ToString, m_dsSeq, "SeqUriage") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try
        GetData_Seiqsyo_Uriage = intRet
    End Function

    '入金データ取得SQL作成関数
    Private Function GetData_Seiqsyo_Nyukin(ByRef PO_ErrMsg As String) As Integer
        ' Loads payment detail lines for the target customers on the closing date into SeqNyukin.
        ' The columns are shaped so that SeqskDen can take the same header columns as from sales.
        ' Returns 0 or -255 with PO_ErrMsg.
        Dim SQL As New StringBuilder()
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            '入金データSQL
            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" H.SEQSK_CD, ")
            ' Gives payment rows DATA_KBN 1, separating them from sales rows in SeqskDen.
            SQL.AppendLine(enmDataKbn.Nyukin & " AS DATA_KBN, ")
            SQL.AppendLine(" H.DEN_YMD, ")
            SQL.AppendLine(" H.DEN_NO, ")
            SQL.AppendLine(" H.DATA_NO, ")
            SQL.AppendLine(" B.LINE_NO, ")
            SQL.AppendLine(" H.TOKSK_CD, ")
            ' Unlike the sales query, customer names here come from the master (TK), not from the
            ' slip header.
            SQL.AppendLine(" TK.TOKSK_NM1, ")
            SQL.AppendLine(" TK.TOKSK_NM2, ")
            SQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            SQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            SQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            SQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            SQL.AppendLine(" B.MEI_SEQ, ")
            SQL.AppendLine(" B.DENKU_CD, ")
            SQL.AppendLine(" B.KOZA_CD, ")
            SQL.AppendLine(" B.KIN, ")
            SQL.AppendLine(" B.ZEIOFF, ")
            SQL.AppendLine(" B.ZEI, ")
            SQL.AppendLine(" B.BIKOU, ")
            ' A constant empty BIKOU2 gives payment rows the same column as sales rows.
            SQL.AppendLine(" '' AS BIKOU2, ")
            SQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
            SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D71_NYUKN_HD AS H ")
            SQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("WHERE ")
            '請求先コード抽出条件作成
            Dim strSeqskCdJoken As String = ""
            For ib = 0 To m_dtPrintOn.Rows.Count - 1
                If ib = 0 Then
                    strSeqskCdJoken = Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                Else
                    strSeqskCdJoken = strSeqskCdJoken & "','" & Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                End If
            Next
            SQL.AppendLine(" (H.SEQSK_CD IN ('" & strSeqskCdJoken & "')) AND  ")
            If m_Joken.WRRenkeiOnly = True Then
                SQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                SQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            ' No KEIJO_FL condition applies to payments; only the closing date and the category
            ' flag below restrict the slips.
            SQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(FK26.gusrFK26_Joken.SimeYmd) & "' AND ")
            ' As in the sales query, this WHERE test drops payment lines whose category has no DN
            ' row.
            SQL.AppendLine(" DN.GENKAKE_FL = " & 1 & " AND ")
            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" ORDER BY ")
            SQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ")

            Try
                m_dsSeq.Tables.Remove("SeqNyukin")
            Catch ex As Exception
            End Try

            If gcnnMain.ExecuteAdapter(SQL.ToString, m_dsSeq, "SeqNyukin") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try
        GetData_Seiqsyo_Nyukin = intRet
    End Function

    ''' <summary>
    ''' Sets SEIQ_FL = 1 on the customer master for every code in m_dtPrintOn in one transaction.
    ''' The first failure stops the loop and the Finally block rolls back all earlier updates.
    ''' Returns 0 only after Commit.
    ''' </summary>
    Public Function UpdateFl_SEIQ_FL(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder()
        Dim errData As Com01Def.Com01Err
        Dim intRet As Integer = -255
        Dim blnTran As Boolean = False

        Try
            PO_ErrMsg = ""

            ' blnTran is set only after BeginTrans succeeds, so Finally never rolls back a
            ' transaction that was not started.
            errData = gcnnMain.BeginTrans()
            If errData <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTran = True

            '更新処理
            For ib = 0 To m_dtPrintOn.Rows.Count - 1
                ' For each code, a SELECT is run first and its ExecuteAdapter result is mapped to
                ' a message before the UPDATE. LockErr means another process holds the row, and
                ' Inv is reported as deleted.
                Dim strSeqskCd As String = m_dtPrintOn.Rows(ib)("SEQSK_CD")
                SQL.Length = 0
                SQL.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & Replace(strSeqskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim ds As New DataSet
                ' The SELECT result itself is not used; only the status code returned by
                ' ExecuteAdapter matters.
                errData = gcnnMain.ExecuteAdapter(SQL.ToString, ds, "")
                If errData = Com01Def.Com01Err.LockErr Then
                    'ロックエラー
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & strSeqskCd & "）"
                    Exit Try
                ElseIf errData = 0 Then
                    '正常終了
                ElseIf errData = Com01Def.Com01Err.Inv Then
                    'データエラー
                    PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & strSeqskCd & "）"
                    Exit Try
                Else
                    'その他
                    PO_ErrMsg = "見積受注データのロックに失敗しました（得意先コード= " & strSeqskCd & "）"
                    Exit Try
                End If
                ds.Dispose()
                ds = Nothing

                '請求書発行フラグを更新
                SQL.Length = 0
                ' Code values are quoted with single quotes doubled, as in the loaders, so a code
                ' containing an apostrophe still matches.
                SQL.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & Replace(strSeqskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                errData = gcnnMain.RunSql(SQL.ToString, 0)
                If errData <> 0 Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    Exit Try
                End If
            Next

            ' blnTran is cleared after Commit and intRet set to 0, so the Finally block skips the
            ' rollback on the success path.
            gcnnMain.Commit()
            blnTran = False
            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            ' The Finally block runs for Exit Try as well as for exceptions, so every early exit
            ' above ends in RollBack. An exception thrown by Commit also leaves intRet at -255 and
            ' leads here.
            If intRet <> 0 And blnTran = True Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try
        UpdateFl_SEIQ_FL = intRet
    End Function

    ''' <summary>
    ''' Same lock-check and flag update as UpdateFl_SEIQ_FL, but the codes come from a
    ''' comma-separated string instead of m_dtPrintOn. Returns 0 on success and -255 with PO_ErrMsg
    ''' otherwise.
    ''' </summary>
    Public Function UpdateFl_SEIQ_FL_WRUpload(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder()
        Dim errData As Com01Def.Com01Err
        Dim intRet As Integer = -255
        Dim blnTran As Boolean = False

        Try
            PO_ErrMsg = ""

            errData = gcnnMain.BeginTrans()
            If errData <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTran = True

            '更新処理
            Dim astrData() As String
            ' Split keeps every piece as given. A01,B02 gives two codes, a space after a comma
            ' stays part of the next code, and an empty string gives one empty code.
            astrData = Split(PI_SeqskCd, ",")
            For ib = 0 To astrData.Length - 1
                Dim strSeqskCd As String = astrData(ib)
                SQL.Length = 0
                SQL.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & Replace(strSeqskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim ds As New DataSet
                errData = gcnnMain.ExecuteAdapter(SQL.ToString, ds, "")
                If errData = Com01Def.Com01Err.LockErr Then
                    'ロックエラー
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & strSeqskCd & "）"
                    Exit Try
                ElseIf errData = 0 Then
                    '正常終了
                ElseIf errData = Com01Def.Com01Err.Inv Then
                    'データエラー
                    PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & strSeqskCd & "）"
                    Exit Try
                Else
                    'その他
                    PO_ErrMsg = "見積受注データのロックに失敗しました（得意先コード= " & strSeqskCd & "）"
                    Exit Try
                End If
                ds.Dispose()
                ds = Nothing

                '請求書発行フラグを更新
                SQL.Length = 0
                SQL.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & Replace(strSeqskCd, "'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                errData = gcnnMain.RunSql(SQL.ToString, 0)
                If errData <> 0 Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    Exit Try
                End If
            Next

            gcnnMain.Commit()
            blnTran = False
            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        Finally
            If intRet <> 0 And blnTran = True Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try
        UpdateFl_SEIQ_FL_WRUpload = intRet
    End Function

    Public Sub ReadUnyo_Kyoyu()
        Dim ErrMsg As String = ""
        Try
            Dim strSeigyoFl As String = ""

            '区分別記載印字有無
            strSeigyoFl = ""
            ' Every setting is read under the key DL18 with an empty second key. The ErrMsg from
            ' each call is not checked, so a failed read looks like an empty value.
            FK01_GetUnyoInfoOne("DL18", "", "INJI_KBN_KISAI", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiKubunKisai = True
            Else
                m_Joken.injiKubunKisai = False
            End If

            '適格請求書登録番号名印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_TAX_IVC_NM", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiTaxInvoiceNm = True
            Else
                m_Joken.injiTaxInvoiceNm = False
            End If

            '入金明細データ印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_NYK_MEI", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiNykMei = True
            Else
                m_Joken.injiNykMei = False
            End If

            '摘要印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_TEKIYO", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiTekiyo = True
            Else
                m_Joken.injiTekiyo = False
            End If

            '売上合計印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_URI_GOKEI", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiUriGokei = True
            Else
                m_Joken.injiUriGokei = False
            End If

            '発行日印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_HAKKO_YMD", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiHakkoYmd = True
            Else
                m_Joken.injiHakkoYmd = False
            End If

            '請求先住所印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_SEQSK_ADR", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.injiSeqskAdr = True
            Else
                m_Joken.injiSeqskAdr = False
            End If

            '品名コード印字
            strSeigyoFl = ""
            ' This flag and INJI_HIN_NM2 turn off only on an explicit 0. A missing or empty
            ' setting prints the item code and second name, while the other flags print only on 1.
            FK01_GetUnyoInfoOne("DL18", "", "INJI_HIN_CD", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "0" Then
                m_Joken.injiHinCd = False
            Else
                m_Joken.injiHinCd = True
            End If

            '商品名２品名印字
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_HIN_NM2", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "0" Then
                m_Joken.injiHinNm2 = False
            Else
                m_Joken.injiHinNm2 = True
            End If

            '得意先別印字有無
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "TOKUISAKI_BETU", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.tokuisakiBetu = True
            Else
                m_Joken.tokuisakiBetu = False
            End If

            '請求先単位ソート条件
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "KO_SORT", strSeigyoFl, ErrMsg)
            ' An empty KO_SORT falls back to TokskYmd. A non-numeric value makes CInt throw into
            ' the outer Catch, which skips every setting after this one.
            If strSeigyoFl = "" Then
                m_Joken.koSort = enmKoSort.TokskYmd
            Else
                ' With Option Strict Off the integer converts to the enum without range checks, so
                ' a stored 5 is kept as 5.
                m_Joken.koSort = CInt(strSeigyoFl)
            End If

            '合計売上のみ印字する
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "GOKEI_URI_ONLY", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.gokeiUriOnly = True
            Else
                m_Joken.gokeiUriOnly = False
            End If

            '付帯費用を含む
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "FUYO_FUKUMU", strSeigyoFl, ErrMsg)
            If strSeigyoFl = "1" Then
                m_Joken.FuyoFukumu = True
            Else
                m_Joken.FuyoFukumu = False
            End If

            '除外条件
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "JOGAI", strSeigyoFl, ErrMsg)
            Try
                Dim intJogai As Integer = 0
                ' Integer.Parse throws on empty or non-numeric text; the inner Catch then leaves
                ' Jogai at its previous value.
                intJogai = Integer.Parse(strSeigyoFl)
                m_Joken.Jogai = intJogai
            Catch ex As Exception
            End Try

            '請求単位別合計　数量印字時の指定
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "SUR_INJI_DEC_ZERO", strSeigyoFl, ErrMsg)
            Try
                ' The string converts to the enum through a numeric conversion. The text 1 becomes
                ' Zero, while empty text throws and keeps the earlier value.
                m_Joken.SurInjiDecZero = strSeigyoFl
            Catch ex As Exception
            End Try

            '請求単位別合計　重量印字時の指定
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "JUR_INJI_DEC_ZERO", strSeigyoFl, ErrMsg)
            Try
                m_Joken.JurInjiDecZero = strSeigyoFl
            Catch ex As Exception
            End Try

            '単価印字時の指定
            strSeigyoFl = ""
            FK01_GetUnyoInfoOne("DL18", "", "TANKA_INJI_DEC_ZERO", strSeigyoFl, ErrMsg)
            Try
                m_Joken.TankaInjiDecZero = strSeigyoFl
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes every print option back under key DL18 as text: booleans as 1 or 0, enums as their
    ''' integer values. These are the same keys ReadUnyo_Kyoyu reads. Errors from the writes are
    ''' ignored.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim ErrMsg As String = ""
        Try
            Dim strFmCd As String, strSosCd As String, strSeigyoKnm As String, strSeigyoFl As String
            Dim blnUpdate As Boolean = True

            '画面初期値設定    印字オプション  一覧参照したい項目にチェックがついた時(全てCheckedChangedイベントでチェックON,OFFしてる) 
            '区分別記載を印字する　-43-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_KBN_KISAI"
            ' Both branches make the same call and differ only in the flag text.
            If m_Joken.injiKubunKisai = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '適格請求書登録番号名を印字する　-58-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_TAX_IVC_NM"
            If m_Joken.injiTaxInvoiceNm = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '入金明細データを印字する　-41-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_NYK_MEI"
            If m_Joken.injiNykMei = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '摘要を印字する　-63-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_TEKIYO"
            If m_Joken.injiTekiyo = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '売上合計を印字する　-64-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_URI_GOKEI"
            If m_Joken.injiUriGokei = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '発行日を印字する　-78-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_HAKKO_YMD"
            If m_Joken.injiHakkoYmd = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '請求先住所を印字する　-83-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_SEQSK_ADR"
            If m_Joken.injiSeqskAdr = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '品名コード印字フラグ 品名コード　-105-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_HIN_CD"
            If m_Joken.injiHinCd = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '商品名２品名印字フラグ  -104-     
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "INJI_HIN_NM2"
            If m_Joken.injiHinNm2 = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '得意先別 -117-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "TOKUISAKI_BETU"
            If m_Joken.tokuisakiBetu = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '請求先単位ソート -120-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "KO_SORT"
            ' CStr of an enum yields its number, so YmdToksk is stored as 1 and read back by CInt.
            strSeigyoFl = CStr(m_Joken.koSort)
            FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)

            '合計売上のみ印字する -88-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "GOKEI_URI_ONLY"
            If m_Joken.gokeiUriOnly = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '付帯費用を含む  -121-
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "FUYO_FUKUMU"
            If m_Joken.FuyoFukumu = True Then
                strSeigyoFl = "1"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            Else
                strSeigyoFl = "0"
                FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
            End If

            '除外条件 -122-  メインの売上計上時に任意や売上或いは返品のチェックをつけておけば、その処理は行われない
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "JOGAI"
            ' Stored as the enum's integer so that Integer.Parse in ReadUnyo_Kyoyu can restore it.
            strSeigyoFl = CStr(m_Joken.Jogai)
            FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)

            '数量小数点以下0の時の印字指定
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "SUR_INJI_DEC_ZERO"
            ' The integer form (0, 1 or 2) is written so that the string-to-enum assignment on
            ' read round-trips.
            strSeigyoFl = CInt(m_Joken.SurInjiDecZero).ToString()
            FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)

            '重量小数点以下0の時の印字指定
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "JUR_INJI_DEC_ZERO"
            strSeigyoFl = CInt(m_Joken.JurInjiDecZero).ToString()
            FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)

            '単価小数点以下0の時の印字指定
            strFmCd = "DL18" : strSosCd = "" : strSeigyoKnm = "TANKA_INJI_DEC_ZERO"
            strSeigyoFl = CInt(m_Joken.TankaInjiDecZero).ToString()
            FK01_WriteUnyoInfo(strFmCd, strSosCd, strSeigyoKnm, strSeigyoFl, ErrMsg, blnUpdate, blnUpdate)
        Catch ex As Exception
        End Try
    End Sub

    '請求情報データ取得SQL作成関数
    Public Function GetData_R12(ByRef PO_ErrMsg As String) As Integer
        ' Loads per-customer tax totals into SeqR12. R12_SEIQ rows for the target customers and
        ' closing date are grouped by tax code and rate, and ZEIOFF and IKKATUZEI are summed.
        ' Returns 0 or -255 with PO_ErrMsg.
        Dim SQL As New StringBuilder()
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            '売上データSQL
            SQL.Length = 0
            ' One result row per customer, tax code, rate and tax label. Two R12 rows with the
            ' same tax code and rate sum into a single line.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" SEQSK_CD, ")
            SQL.AppendLine(" SEIQ_YMD, ")
            SQL.AppendLine(" KAZEI_CD, ")
            SQL.AppendLine(" ZEIRIT, ")
            SQL.AppendLine(" SUM(R12.ZEIOFF) AS ZEIOFF, ")
            SQL.AppendLine(" SUM(R12.IKKATUZEI) AS IKKATUZEI, ")
            SQL.AppendLine(" ISNULL(KAZEI_RM, '') AS KAZEI_RM, ")
            SQL.AppendLine(" ISNULL(ZEIRIT_KBN, 0) AS ZEIRIT_KBN ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" ( ")
            SQL.AppendLine(" SELECT * ")
            SQL.AppendLine(" FROM R12_SEIQ ")
            ' Rows with DEN_BNR_CD 6 are left out in the subquery, before grouping and summing.
            SQL.AppendLine(" WHERE DEN_BNR_CD <> 6 ")
            SQL.AppendLine(" ) AS R12 ")
            SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            SQL.AppendLine(" M01.KAZEI = R12.KAZEI_CD ")
            SQL.AppendLine("WHERE ")
            '請求先コード抽出条件作成
            Dim strSeqskCdJoken As String = ""
            For ib = 0 To m_dtPrintOn.Rows.Count - 1
                If ib = 0 Then
                    strSeqskCdJoken = Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                Else
                    strSeqskCdJoken = strSeqskCdJoken & "','" & Replace(m_dtPrintOn.Rows(ib)("SEQSK_CD"), "'", "''")
                End If
            Next
            ' Same IN-list construction as the other loaders, with single quotes doubled.
            SQL.AppendLine(" (SEQSK_CD IN ('" & strSeqskCdJoken & "')) AND  ")

            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' AND ")
            ' The converted closing date is inserted without quotes here, unlike the quoted
            ' SIME_YMD comparisons in the sales and payment queries.
            SQL.AppendLine(" SEIQ_YMD = " & Com06_DDto99(FK26.gusrFK26_Joken.SimeYmd) & "  ")
            SQL.AppendLine(" GROUP BY ")
            ' KAZEI_RM and ZEIRIT_KBN are in the grouping because they are selected without
            ' aggregation. The ISNULL defaults apply only after grouping, with ZEIRIT_KBN falling
            ' back to 0 rather than ''.
            SQL.AppendLine(" SEQSK_CD, KAZEI_CD, ZEIRIT, SEIQ_YMD, KAZEI_RM ,ZEIRIT_KBN ")

            Try
                m_dsSeq.Tables.Remove("SeqR12")
            Catch ex As Exception
            End Try

            ' A negative adapter result is treated as failure, as in the sales and payment
            ' loaders.
            If gcnnMain.ExecuteAdapter(SQL.ToString, m_dsSeq, "SeqR12") < 0 Then
                PO_ErrMsg = "得意先請求累計の読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0
        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objFrame.GetMethod().Name
        End Try
        GetData_R12 = intRet
    End Function

End Module
