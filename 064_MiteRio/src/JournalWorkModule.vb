' Builds accounting journal entries from sales, receipt, purchase and shipment data inside one
' database transaction, then writes them as a text file. SiwakeProc is the single entry point and
' fixes the order of the work: clear the work tables, build work data per source, read it into the
' four g_*Siwake arrays, optionally combine accounts, reset tax flags, aggregate, update slip
' headers and logs, record the update, write the text, and commit. The public fields are the run
' options; the caller must set them before calling SiwakeProc, and every step reads them from this
' shared state. Any failure before the commit rolls back all database changes made during the run.
Partial Module JournalWorkModule

#Region "定数"
    ''' <summary>
    ''' Progress-step labels. SiwakeProc passes them to the progress form in this order, so this
    ''' order is the order in which the steps are shown.
    ''' </summary>
    Private Const C_NOTICE_MAKE_WK As String = "ワークデータ作成"
    Private Const C_NOTICE_SET_KIN As String = "借方/貸方金額設定"
    Private Const C_NOTICE_READ_WK As String = "ワークデータ集計"
    Private Const C_NOTICE_UPDATE_DB As String = "ふくろうデータ更新"
    Private Const C_NOTICE_WRITE_TXT As String = "仕訳テキスト出力"

    ''' <summary>
    ''' Text output punctuation: a comma between fields, a single double-quote character around
    ''' string fields, and an empty enclosure for all other fields.
    ''' </summary>
    Private Const C_CHR_SEPARATER As String = ","
    Private Const C_CHR_KAKOMI_MOJI As String = """"
    Private Const C_CHR_KAKOMI_OTHER As String = ""

    ''' <summary>
    ''' C_ZEI_KBN and C_JIGYO_KBN hold the same -1 that C_ZEIKBN_BLANK holds in string form.
    ''' </summary>
    Private Const C_KIKAN_FL As Integer = 1
    Private Const C_ZEI_KBN As Integer = -1
    Private Const C_JIGYO_KBN As Integer = -1

    ''' <summary>
    ''' The tax flag for a blank setting is Exclude, and the flag for an active setting is Komi.
    ''' </summary>
    Private Const C_ZEI_FL_BLANK As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_ZEI_FL_ON As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_ZEIKBN_BLANK As String = "-1"

#Region "売上税区分"
    ''' <summary>
    ''' Sales tax flag for each output unit (slip in or out, invoice, invoice adjustment, none,
    ''' total) and each row kind (normal, reversal, tax). In this table the slip-in rows, the
    ''' invoice and adjustment tax rows, and all three total rows are Komi. Every other row is
    ''' Exclude.
    ''' </summary>
    Private Const C_URI_ZEI_FL_DEN_IN_NRM As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_URI_ZEI_FL_DEN_IN_REV As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_URI_ZEI_FL_DEN_OUT_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_DEN_OUT_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_SEIQ_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_SEIQ_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_SEIQ_TAX As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_URI_ZEI_FL_SEIQ_TYOSEI_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_SEIQ_TYOSEI_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_SEIQ_TYOSEI_TAX As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_URI_ZEI_FL_NONE_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_NONE_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_URI_ZEI_FL_GOKEI_NRM As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_URI_ZEI_FL_GOKEI_REV As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_URI_ZEI_FL_GOKEI_TAX As JournalTaxFlag = JournalTaxFlag.Komi
#End Region

#Region "仕入税区分"
    ''' <summary>
    ''' Purchase tax flags. They match the sales table value for value, with payment rows in place
    ''' of invoice rows. A change to one table does not carry over to the other.
    ''' </summary>
    Private Const C_SIR_ZEI_FL_DEN_IN_NRM As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_SIR_ZEI_FL_DEN_IN_REV As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_SIR_ZEI_FL_DEN_OUT_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_DEN_OUT_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_SIHA_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_SIHA_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_SIHA_TAX As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_SIR_ZEI_FL_SIHA_TYOSEI_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_SIHA_TYOSEI_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_SIHA_TYOSEI_TAX As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_SIR_ZEI_FL_NONE_NRM As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_NONE_REV As JournalTaxFlag = JournalTaxFlag.Exclude
    Private Const C_SIR_ZEI_FL_GOKEI_NRM As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_SIR_ZEI_FL_GOKEI_REV As JournalTaxFlag = JournalTaxFlag.Komi
    Private Const C_SIR_ZEI_FL_GOKEI_TAX As JournalTaxFlag = JournalTaxFlag.Komi
#End Region

#End Region

#Region "変数"
    ''' <summary>
    ''' Set to 0 at the start of every SiwakeProc run, so no value carries over from an earlier run.
    ''' </summary>
    Private _journalSlipNo As Integer

    ''' <summary>
    ''' One journal array per source. SiwakeProc resizes each one to a single element at index 0
    ''' before filling it. It later treats Length &lt;= 1 as holding no rows, so slot 0 never counts
    ''' as output data.
    ''' </summary>
    Public g_UriSiwake() As gtypSiwakeRec
    Public g_NykSiwake() As gtypSiwakeRec
    Public g_SirSiwake() As gtypSiwakeRec
    Public g_ShaSiwake() As gtypSiwakeRec
    ''' <summary>
    ''' Also reset to a single element at the start of each run, together with the four source
    ''' arrays.
    ''' </summary>
    Public g_SiwakeByKessan() As gtypSiwakeByKessan

    ''' <summary>
    ''' One step-info record for each progress label above, paired by name.
    ''' </summary>
    Private m_Step_MakeWk As typStepInfo
    Private m_Step_SetKin As typStepInfo
    Private m_Step_ReadWk As typStepInfo
    Private m_Step_UpdateDb As typStepInfo
    Private m_Step_WriteTxt As typStepInfo

    ''' <summary>
    ''' Run options that SiwakeProc reads but never sets. Unissued output enables the slip-header
    ''' updates. When red/black reposting is also on, each source runs an extra read pass with True.
    ''' A TenkiKbn of None skips that source in every phase that checks it.
    ''' </summary>
    Public g_nOutKbn As genmOutKbn = genmOutKbn.Unissued
    Public VoucherDateFrom As String = ""
    Public VoucherDateTo As String = ""
    Public g_sSiwakeTxt_FullPath As String = ""
    Public g_bNeedTxtHeader As Boolean = False
    Public g_nSyutuKjn As genmSyutuKjn = genmSyutuKjn.Voucher
    Public g_nUriTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nNykTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nSirTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nShaTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    ''' <summary>
    ''' Per-source combine switches. The sales and shipment arrays go through Fukugou_KariKmk, and
    ''' the receipt and purchase arrays go through Fukugou_KasiKmk. These flags are checked on their
    ''' own, without looking at the source's TenkiKbn.
    ''' </summary>
    Public g_bUriFukugou As Boolean = False
    Public ReceiptCombined As Boolean = False
    Public PurchaseCombined As Boolean = False
    Public PayableCombined As Boolean = False
    ''' <summary>
    ''' Remark (tekiyou) mode for each source. All four default to 0.
    ''' </summary>
    Public g_nUriTekiyou As genmTekiyou = 0
    Public DepositDescriptionMode As genmTekiyou = 0
    Public PurchaseRemark As genmTekiyou = 0
    Public PayableRemark As genmTekiyou = 0
#End Region

#Region "メイン"
    ''' <summary>
    ''' Return codes: 0 means committed. 15 means there was nothing to output, and PO_ErrMsg says
    ''' so. -100 is passed up when MakeWkData, ReadWkData or MakeSiwakeTxt returns -100. -255 covers
    ''' every other failure and every exception. PO_ErrMsg carries the message. PI_SyoriTime goes
    ''' only to Insert_C33_KOUSIN and MakeSiwakeTxt.
    ''' </summary>
    Public Function SiwakeProc _
        (ByVal PI_OwnerForm As System.Windows.Forms.Form _
        , ByVal PI_SyoriTime As String _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        ' Starting from -255 means that any Exit Try without an explicit assignment, and any
        ' caught exception, returns -255.
        SiwakeProc = -255
        ' True from a successful BeginTrans until Commit. While it is True, the Finally block
        ' rolls back, so every early exit undoes the database work.
        Dim bTRANSACTION_START As Boolean = False
        Dim frmC As FRM_COM09_001 = Nothing

        Dim nRet As Integer
        Dim strDAIJIN_YosanKmkCode_KARI As String = ""
        Dim strDAIJIN_YosanKmkCode_KASI As String = ""

        Try
            PO_ErrMsg = ""
            ' Shared state is reset at the start of each call, because the module keeps its fields
            ' between calls.
            _journalSlipNo = 0

            ' ReDim without Preserve discards the arrays from any previous run and leaves one
            ' empty element in each.
            ReDim g_UriSiwake(0)
            ReDim g_NykSiwake(0)
            ReDim g_SirSiwake(0)
            ReDim g_ShaSiwake(0)

            ReDim g_SiwakeByKessan(0)

            '進捗フォーム
            frmC = New FRM_COM09_001(PI_OwnerForm, True _
                        , New String() {C_NOTICE_MAKE_WK _
                                        , C_NOTICE_SET_KIN _
                                        , C_NOTICE_READ_WK _
                                        , C_NOTICE_UPDATE_DB _
                                        , C_NOTICE_WRITE_TXT _
                                        })

            'トランザクション開始
            If gcnnMain.BeginTrans <> 0 Then
                ' BeginTrans reports failure as a nonzero value. The flag is still False here, so
                ' Finally does not attempt a rollback.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so every exit from here on rolls back unless the
            ' commit is reached.
            bTRANSACTION_START = True

            '出力ファイル作成時、ワークテーブルをクリア
            nRet = Delete_WF24_SIWAKE_XXX_All(PO_ErrMsg)
            ' The work tables are cleared inside the transaction, so a failed run also restores
            ' their earlier contents on rollback.
            If nRet <> 0 Then Exit Try

            '進捗表示アイテム情報作成
            nRet = SetStepInfo(PO_ErrMsg)
            ' A nonzero result here, or from any check that does not test for -100, leaves the
            ' return value at -255.
            If nRet <> 0 Then Exit Try

            '売上１－５＞０：売上データより仕訳内容作成
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                ' First phase: build work data for each enabled source in a fixed order (sales,
                ' receipt, purchase, shipment). The first nonzero result stops the run, and later
                ' sources are not processed.
                nRet = MakeWkData_Uri(frmC, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then SiwakeProc = -100
                    Exit Try
                End If
            End If

            '入金１－５＞０：入金データより仕訳内容作成
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                nRet = MakeWkData_Nyk(frmC, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then SiwakeProc = -100
                    Exit Try
                End If
            End If

            '仕入１－５＞０：仕入データより仕訳内容作成
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRet = MakeWkData_Sir(frmC, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then SiwakeProc = -100
                    Exit Try
                End If
            End If

            '社内１－５＞０：出荷データより仕訳内容作成
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                nRet = MakeWkData_Sha(frmC, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then SiwakeProc = -100
                    Exit Try
                End If
            End If

            '売上１－５＞０：該当データの「起票科目」「起票補助科目」「起票部門」の値を更新
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                ' Only sales and purchase have this update pass. It runs after all four MakeWkData
                ' calls. Any nonzero result returns -255.
                nRet = UpdateWkData_Uri(frmC, PO_ErrMsg)
                If nRet <> 0 Then
                    'キャンセル時は起こり得ないので処理なし
                    Exit Try
                End If
            End If

            '仕入１－５＞０：該当データの「起票科目」「起票補助科目」「起票部門」の値を更新する
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRet = UpdateWkData_Sir(frmC, PO_ErrMsg)
                If nRet <> 0 Then
                    'キャンセル時は起こり得ないので処理なし
                    Exit Try
                End If
            End If

            ' Each source's read step uses the same pattern. When output is Unissued and red/black
            ' reposting is Ari, it is called twice, first with True and then with False. Otherwise
            ' only the False call runs. For example, with DayGrp, Unissued and Ari,
            ' ReadWkData_Uri_2_DayGrp(True) runs and then ReadWkData_Uri_2_DayGrp(False). Only
            ' negative results stop the run, so a positive return counts as success here, unlike
            ' the <> 0 checks elsewhere. A TenkiKbn matching no case reads nothing.
            Select Case g_nUriTenkiKbn
                Case genmTenkiKbn.Denpyo
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '売上１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Uri_1_Denpyo(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '売上１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Uri_1_Denpyo(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.DayGrp
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '売上１－２：起票日単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Uri_2_DayGrp(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '売上１－２：起票日単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Uri_2_DayGrp(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.ToriskGrp
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '売上１－３：科目・部門・売先単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Uri_3_ToriskGrp(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '売上１－３：科目・部門・売先単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Uri_3_ToriskGrp(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.Total
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '売上１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Uri_4_Gokei(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If

                    '売上１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Uri_4_Gokei(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If
            End Select

            ' Receipts follow the same two-pass pattern as sales, with the same negative-only
            ' failure test.
            Select Case g_nNykTenkiKbn
                Case genmTenkiKbn.Denpyo
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '入金１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Nyk_1_Denpyo(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '入金１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Nyk_1_Denpyo(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.DayGrp
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '入金１－２：起票日単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Nyk_2_DayGrp(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '入金１－２：起票日単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Nyk_2_DayGrp(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.ToriskGrp
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '入金１－３：科目・部門・取引先単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Nyk_3_ToriskGrp(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '入金１－３：科目・部門・取引先単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Nyk_3_ToriskGrp(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.Total
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '入金１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Nyk_4_Gokei(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '入金１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Nyk_4_Gokei(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If
            End Select

            ' Purchases follow the same two-pass pattern as sales and receipts.
            Select Case g_nSirTenkiKbn
                Case genmTenkiKbn.Denpyo
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '仕入１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sir_1_Denpyo(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '仕入１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sir_1_Denpyo(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.DayGrp
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '仕入１－２：起票日単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sir_2_DayGrp(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '仕入１－２：起票日単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sir_2_DayGrp(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.ToriskGrp
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '仕入１－３：科目・部門・取引先単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sir_3_ToriskGrp(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '仕入１－３：科目・部門・取引先単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sir_3_ToriskGrp(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.Total
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '仕入１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sir_4_Gokei(frmC, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '仕入１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sir_4_Gokei(frmC, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If
            End Select


            ' Shipments add one step. When gunyMIHARAI_OPTION is Ari, Read_C84_DAIJIN_MiharaiKmk
            ' first fills the two account-code strings through ByRef parameters. Both read passes
            ' then receive those strings. When the option is off, the strings keep their initial
            ' values.
            Select Case g_nShaTenkiKbn
                Case genmTenkiKbn.Denpyo
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        '①顧客テーブルから未払消費税科目を取得
                        nRet = Read_C84_DAIJIN_MiharaiKmk(g_nShaTenkiKbn, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI, PO_ErrMsg)
                        ' A failure to read the account codes uses the <> 0 test and returns -255.
                        If nRet <> 0 Then Exit Try
                    End If
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '社内１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sha_1_Denpyo(frmC, True, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '社内１－１：起票・顧客単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sha_1_Denpyo(frmC, False, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.DayGrp
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        '①顧客テーブルから未払消費税科目を取得
                        nRet = Read_C84_DAIJIN_MiharaiKmk(g_nShaTenkiKbn, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI, PO_ErrMsg)
                        If nRet <> 0 Then Exit Try
                    End If
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '社内１－２：起票日単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sha_2_DayGrp(frmC, True, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '社内１－２：起票日単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sha_2_DayGrp(frmC, False, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.ToriskGrp
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        '①顧客テーブルから未払消費税科目を取得
                        nRet = Read_C84_DAIJIN_MiharaiKmk(g_nShaTenkiKbn, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI, PO_ErrMsg)
                        If nRet <> 0 Then Exit Try
                    End If
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '社内１－３：科目・部門・得意先単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sha_3_ToriskGrp(frmC, True, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '社内１－３：科目・部門・得意先単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sha_3_ToriskGrp(frmC, False, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If

                Case genmTenkiKbn.Total
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        '①顧客テーブルから未払消費税科目を取得
                        nRet = Read_C84_DAIJIN_MiharaiKmk(g_nShaTenkiKbn, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI, PO_ErrMsg)
                        If nRet <> 0 Then Exit Try
                    End If
                    '(Ⅱ)出力処理(差分仕訳) 
                    If g_nOutKbn = genmOutKbn.Unissued And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        '社内１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                        nRet = ReadWkData_Sha_4_Gokei(frmC, True, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                        If nRet < 0 Then
                            If nRet = -100 Then SiwakeProc = -100
                            Exit Try
                        End If
                    End If
                    '社内１－４：科目・部門単位仕訳データより仕訳ワークデータを作成
                    nRet = ReadWkData_Sha_4_Gokei(frmC, False, PO_ErrMsg, strDAIJIN_YosanKmkCode_KARI, strDAIJIN_YosanKmkCode_KASI)
                    If nRet < 0 Then
                        If nRet = -100 Then SiwakeProc = -100
                        Exit Try
                    End If
            End Select

            ' A Length of 1 means only the placeholder slot from the ReDim, so no source has any
            ' row. Example: four arrays of Length 1 return 15 with a message, and Finally rolls
            ' back, undoing the work-table clear. If even one array has Length 2, the run
            ' continues.
            If g_UriSiwake.Length <= 1 _
                    AndAlso g_NykSiwake.Length <= 1 _
                    AndAlso g_SirSiwake.Length <= 1 _
                    AndAlso g_ShaSiwake.Length <= 1 Then
                SiwakeProc = 15
                PO_ErrMsg = "出力対象のデータがありません。"
                Exit Try
            End If

            '②借方科目を複合化する。
            If g_bUriFukugou Then       '売上データ複数行あり時
                ' Combining runs only by flag. If a source is enabled for combining but its
                ' TenkiKbn is None, its array still holds only slot 0 when it is passed in.
                nRet = Fukugou_KariKmk(g_UriSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If
            If ReceiptCombined Then       '入金データ複数行あり時
                nRet = Fukugou_KasiKmk(g_NykSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If
            If PurchaseCombined Then       '仕入データ複数行あり時
                nRet = Fukugou_KasiKmk(g_SirSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If
            If PayableCombined Then       '出荷データ複数行あり時
                nRet = Fukugou_KariKmk(g_ShaSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If

            '売上１－５＞０：処理対象とした「売上データ」の「仕訳処理科目」を更新する
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                ' The tax-flag reset runs once per enabled source, after the combining step. Each
                ' array is passed separately.
                nRet = Reset_ZeiFl(g_UriSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If

            '入金１－５＞０：処理対象とした「入金データ」の「仕訳処理科目」を更新する
            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                nRet = Reset_ZeiFl(g_NykSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If

            '仕入１－５＞０：処理対象とした「仕入データ」の「仕訳処理科目」を更新する
            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRet = Reset_ZeiFl(g_SirSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If

            '社内１－５＞０：処理対象とした「出荷データ」の「仕訳処理科目」を更新する
            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                nRet = Reset_ZeiFl(g_ShaSiwake, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
            End If

            '④顧客ワークテーブルをもとにふくろうディレクトリ集計仕訳テーブルへ集計結果を反映する。（Ⅱ-②に該当）
            nRet = MakeSiwakeByKessan(PO_ErrMsg)
            ' MakeSiwakeByKessan takes no arrays and reads shared module state. It runs once,
            ' after all four sources have been read, combined and reset.
            If nRet <> 0 Then Exit Try

            ' Slip headers are updated only for Unissued output, and only for enabled sources.
            ' With red/black reposting on, sales and purchases then write the header log and run
            ' the _Off clearing step, in that order. Receipts and shipments write only the log.
            If g_nOutKbn = genmOutKbn.Unissued And g_nUriTenkiKbn <> genmTenkiKbn.None Then
                '(Ⅱ)出力処理(差分仕訳) 
                '⑤売上伝票ヘッダデータを更新する。(Ⅳ①②に該当)
                nRet = Update_D11_URI_HD_All(frmC, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '⑥赤黒を区分を洗い替えた場合に伝票ヘッダログテーブルも登録する。（IV②に該当）
                    nRet = Update_DR11_URI_HD_LOG_All(frmC, PO_ErrMsg)
                    If nRet <> 0 Then Exit Try

                    '赤黒を区分を洗い替えた場合に伝票ヘッダテーブルの追加赤伝区分もクリア（IV②に該当）
                    nRet = Update_D11_URI_HD_All_Off(frmC, PO_ErrMsg)
                    If nRet <> 0 Then Exit Try
                End If
            End If

            ' Receipt headers: the same conditions as sales, but there is no _Off clearing step.
            If g_nOutKbn = genmOutKbn.Unissued And g_nNykTenkiKbn <> genmTenkiKbn.None Then
                '(Ⅱ)出力処理(差分仕訳) 
                '⑦入金伝票ヘッダデータを更新する。(Ⅳ①②に該当)
                nRet = Update_D71_NYUKN_HD_All(frmC, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '⑧赤黒を区分を洗い替えた場合に伝票ヘッダログテーブルも登録する。（IV②に該当）
                    nRet = Update_DR71_NYUKN_HD_LOG_All(frmC, PO_ErrMsg)
                    If nRet <> 0 Then Exit Try
                End If
            End If

            ' Purchase headers: the same three-step sequence as sales (header, log, clear).
            If g_nOutKbn = genmOutKbn.Unissued And g_nSirTenkiKbn <> genmTenkiKbn.None Then
                '(Ⅱ)出力処理(差分仕訳) 
                '⑨仕入伝票ヘッダデータを更新する。(Ⅳ①②に該当)
                nRet = Update_D31_SIR_HD_All(frmC, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '⑩赤黒を区分を洗い替えた場合に伝票ヘッダログテーブルも登録する。（IV②に該当）
                    nRet = Update_DR31_SIR_HD_LOG_All(frmC, PO_ErrMsg)
                    If nRet <> 0 Then Exit Try

                    '赤黒を区分を洗い替えた場合に伝票ヘッダテーブルの追加赤伝区分もクリア（IV②に該当）
                    nRet = Update_D31_SIR_HD_All_Off(frmC, PO_ErrMsg)
                    If nRet <> 0 Then Exit Try
                End If
            End If

            ' Shipment headers: the header update, plus the log when red/black reposting is on.
            ' There is no _Off clearing step.
            If g_nOutKbn = genmOutKbn.Unissued And g_nShaTenkiKbn <> genmTenkiKbn.None Then
                '(Ⅱ)出力処理(差分仕訳) 
                '⑪出荷伝票ヘッダデータを更新する。(Ⅳ①②に該当)
                nRet = Update_D81_SHA_HD_All(frmC, PO_ErrMsg)
                If nRet <> 0 Then Exit Try
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    '⑫赤黒を区分を洗い替えた場合に伝票ヘッダログテーブルも登録する。（IV②に該当）
                    nRet = Update_DR81_SHA_HD_LOG_All(frmC, PO_ErrMsg)
                    If nRet <> 0 Then Exit Try
                End If
            End If

            '更新・直近更新テーブル登録
            nRet = Insert_C33_KOUSIN(frmC, PI_SyoriTime, PO_ErrMsg)
            ' The update record is written for every output kind, after all header updates. It
            ' uses the caller's processing time.
            If nRet <> 0 Then Exit Try

            ' Text output is the last step before the commit. A failure here, including -100,
            ' rolls back every database change made in this run.
            nRet = MakeSiwakeTxt(frmC, PI_SyoriTime, PO_ErrMsg)
            If nRet <> 0 Then
                If nRet = -100 Then SiwakeProc = -100
                Exit Try
            End If

            'コミット
            gcnnMain.Commit()
            ' Cleared only after Commit returns. If Commit throws, the flag is still True, and
            ' Finally calls RollBack.
            bTRANSACTION_START = False

            ' The only path that returns 0.
            SiwakeProc = 0

        Catch ex As Exception
            ' The stack trace is created inside SiwakeProc, so frame 0 is this method. The message
            ' therefore names this module and SiwakeProc, not the place where the exception was
            ' raised. The return value stays -255.
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine & objStackFrame.GetMethod.Name

        Finally
            ' Reached on every early exit and on every exception. This rollback is what undoes the
            ' work-table clear and all the updates.
            If bTRANSACTION_START Then
                gcnnMain.RollBack()
                bTRANSACTION_START = False
            End If
            ' The progress form is closed in its own Try. An error from Close is swallowed, so it
            ' cannot replace the return value or PO_ErrMsg.
            Try
                If Not frmC Is Nothing Then
                    frmC.Close()
                    frmC = Nothing
                End If
            Catch ex As Exception
                '無処理
            End Try
        End Try

    End Function


#End Region


End Module
