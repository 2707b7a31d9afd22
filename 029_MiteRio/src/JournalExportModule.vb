' Builds the journal output for up to four ledgers (Uri, Nyk, Sir, Sha) inside one database
' transaction on FK01.gcnnMain. The caller first sets the public fields: the output mode, each
' ledger's transfer mode and combined-account flag, the description mode and the text-file
' settings. SiwakeProc then runs fixed stages in order: it clears the work tables, loads the tax
' master, builds and aggregates work data into the per-ledger gtypSiwakeRec arrays, combines
' accounts, and splits the entries through MakeSiwakeByKessan. In Mi mode it then updates the
' source tables, and in every mode it records the run, writes the text file and commits. Any
' failure rolls the transaction back and returns a non-zero code, with the reason in PO_ErrMsg.
Partial Module JournalExportModule

    '共通------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>出力区分（未出力、再出力）</summary>
    Public g_nOutKbn As genmOutKbn = genmOutKbn.Mi

    ''' <summary>伝票日付FROM(YYYYMMDD)</summary>
    Public VoucherDateFrom As String = ""

    ''' <summary>伝票日付TO(YYYYMMDD)</summary>
    Public VoucherDateTo As String = ""

    ''' <summary>仕訳テキストファイルフルパス</summary>
    Public g_sSiwakeTxt_FullPath As String = ""

    ''' <summary>テキストヘッダ要否（追加出力の場合に使用）</summary>
    Public g_bNeedTxtHeader As Boolean = False

    ''' <summary>集計区分</summary>
    Public g_nSyutuKjn As genmSyutuKjn = genmSyutuKjn.Den


    '売上-------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>転記区分</summary>
    Public g_nUriTenkiKbn As genmTenkiKbn = genmTenkiKbn.None

    ''' <summary>複合科目使用</summary>
    Public g_bUriFukugou As Boolean = False

    ''' <summary>摘要</summary>
    Public g_nUriTekiyou As genmTekiyou = CType(0, genmTekiyou)

    ''' <summary>売上仕訳情報</summary>
    Public g_UriSiwake() As gtypSiwakeRec

    '入金-------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>転記区分</summary>
    Public g_nNykTenkiKbn As genmTenkiKbn = genmTenkiKbn.None

    ''' <summary>複合科目使用</summary>
    Public ReceiptCombined As Boolean = False

    ''' <summary>摘要</summary>
    Public ReceiptDescription As genmTekiyou = CType(0, genmTekiyou)

    ''' <summary>入金仕訳情報</summary>
    Public g_NykSiwake() As gtypSiwakeRec

    '仕入-------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>転記区分</summary>
    Public g_nSirTenkiKbn As genmTenkiKbn = genmTenkiKbn.None

    ''' <summary>複合科目使用</summary>
    Public PurchaseCombined As Boolean = False

    ''' <summary>摘要</summary>
    Public PurchaseDescription As genmTekiyou = CType(0, genmTekiyou)

    ''' <summary>仕入仕訳情報</summary>
    Public g_SirSiwake() As gtypSiwakeRec


    '社員--------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>転記区分</summary>
    Public g_nShaTenkiKbn As genmTenkiKbn = genmTenkiKbn.None

    ''' <summary>複合科目使用</summary>
    Public PaymentCombined As Boolean = False

    ''' <summary>摘要</summary>
    Public PaymentDescription As genmTekiyou = CType(0, genmTekiyou)

    ''' <summary>社員仕訳情報</summary>
    Public g_ShaSiwake() As gtypSiwakeRec


    '仕訳集計情報集合---------------------------------------------------------------------------------------------------------------------
    ''' <summary>仕訳情報を決算・非決算で分けた場合の仕訳情報を保持</summary>
    Public g_SiwakeByKessan() As gtypSiwakeByKessan

    'ステップ情報
    Private m_Step_MakeWk As typStepInfo
    ''' <summary>
    ''' Together with m_Step_MakeWk, one step-info field for each of the five stage captions below;
    ''' SiwakeProc itself never reads or writes them.
    ''' </summary>
    Private m_Step_SetKin As typStepInfo
    Private m_Step_ReadWk As typStepInfo
    Private m_Step_UpdateDb As typStepInfo
    Private m_Step_WriteTxt As typStepInfo

    '課税区分マスタ情報
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

    ''' <summary>
    ''' These five captions go to the progress form in this order, which matches the run order in
    ''' SiwakeProc: work data, debit/credit amounts, aggregation, database update, text output.
    ''' Reordering them changes the order in which the form lists the steps.
    ''' </summary>
    Private Const C_NOTICE_MAKE_WK As String = "ワークデータ作成"
    Private Const C_NOTICE_SET_KIN As String = "借方/貸方金額設定"
    Private Const C_NOTICE_READ_WK As String = "ワークデータ集計"
    Private Const C_NOTICE_UPDATE_DB As String = "ふくろうデータ更新"
    Private Const C_NOTICE_WRITE_TXT As String = "仕訳テキスト出力"

    ' 税込み課税の識別FL
    Private Const C_SIKIBETU_FL_FIRST As String = "2110" ' （内税） ：内税区分  __税込明細先頭    
    Private Const C_SIKIBETU_FL_MIDDLE As String = "2100" ' （内税） ：内税区分  __税込内     
    Private Const C_SIKIBETU_FL_LAST As String = "2101" ' （内税） ：内税区分  __税込明細末尾
    Private Const C_SIKIBETU_FL_ALONE As String = "2111" ' （内税） ：内税区分  __税込明細単独

    Private Const C_DEN_NO_TOTAL As Integer = 9999

    'テキスト出力用文字
    Private Const C_CHR_SEPARATER As String = ","
    ''' <summary>
    ''' The VB literal of four double quotes is one double-quote character, so both enclosing
    ''' constants hold the same character; they are still separate constants, so changing one does
    ''' not change the other.
    ''' </summary>
    Private Const C_CHR_KAKOMI_MOJI As String = """"
    Private Const C_CHR_KAKOMI_OTHER As String = """"

    '税区分
    Private Const C_ZEIKBN_BLANK As String = "対象外"

    '売上の税区分
    Private Const C_URI_ZEIKBN_DEN_IN_NRM_KAZEI As String = "課税売上内"
    ''' <summary>
    ''' Many of these names share one value; for example every *_NRM_HIKAZEI variant and
    ''' C_URI_ZEIKBN_NONE_NRM hold the same text. Each is still its own constant, so editing one
    ''' leaves its siblings as they are.
    ''' </summary>
    Private Const C_URI_ZEIKBN_DEN_IN_REV_KAZEI As String = "課税売返内"
    Private Const C_URI_ZEIKBN_DEN_IN_NRM_HIKAZEI As String = "非課売上"
    Private Const C_URI_ZEIKBN_DEN_IN_REV_HIKAZEI As String = "非課売返"
    Private Const C_URI_ZEIKBN_DEN_OUT_NRM_KAZEI As String = "課税売上外"
    Private Const C_URI_ZEIKBN_DEN_OUT_REV_KAZEI As String = "課税売返外"
    Private Const C_URI_ZEIKBN_DEN_OUT_NRM_HIKAZEI As String = "非課売上"
    Private Const C_URI_ZEIKBN_DEN_OUT_REV_HIKAZEI As String = "非課売返"
    Private Const C_URI_ZEIKBN_SEIQ_NRM_KAZEI As String = "課税売上別"
    Private Const C_URI_ZEIKBN_SEIQ_REV_KAZEI As String = "課税売返別"
    Private Const C_URI_ZEIKBN_SEIQ_NRM_HIKAZEI As String = "非課売上"
    Private Const C_URI_ZEIKBN_SEIQ_REV_HIKAZEI As String = "非課売返"
    Private Const C_URI_ZEIKBN_SEIQ_TAX As String = "課税売上内"
    Private Const C_URI_ZEIKBN_SEIQ_TYOSEI_NRM_KAZEI As String = "課税売上内"
    Private Const C_URI_ZEIKBN_SEIQ_TYOSEI_REV_KAZEI As String = "課税売返内"
    Private Const C_URI_ZEIKBN_SEIQ_TYOSEI_NRM_HIKAZEI As String = "非課売上"
    Private Const C_URI_ZEIKBN_SEIQ_TYOSEI_REV_HIKAZEI As String = "非課売返"
    Private Const C_URI_ZEIKBN_SEIQ_TYOSEI_TAX As String = "課税売上内"
    Private Const C_URI_ZEIKBN_NONE_NRM As String = "非課売上"
    Private Const C_URI_ZEIKBN_NONE_REV As String = "非課売返"
    Private Const C_URI_ZEIKBN_GOKEI_NRM_KAZEI As String = "課税売上内"
    Private Const C_URI_ZEIKBN_GOKEI_REV_KAZEI As String = "課税売返内"
    Private Const C_URI_ZEIKBN_GOKEI_NRM_HIKAZEI As String = "非課売上"
    Private Const C_URI_ZEIKBN_GOKEI_REV_HIKAZEI As String = "非課売返"
    Private Const C_URI_ZEIKBN_GOKEI_TAX As String = "課税売上内"

    '仕入の税区分
    Private Const C_SIR_ZEIKBN_DEN_IN_NRM_KAZEI As String = "課対仕入内"
    ''' <summary>
    ''' Every HIKAZEI and NONE variant here holds the same text as C_ZEIKBN_BLANK, but each is a
    ''' separate constant, so changing C_ZEIKBN_BLANK does not change them.
    ''' </summary>
    Private Const C_SIR_ZEIKBN_DEN_IN_REV_KAZEI As String = "課対仕返内"
    Private Const C_SIR_ZEIKBN_DEN_IN_NRM_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_DEN_IN_REV_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_DEN_OUT_NRM_KAZEI As String = "課対仕入外"
    Private Const C_SIR_ZEIKBN_DEN_OUT_REV_KAZEI As String = "課対仕返外"
    Private Const C_SIR_ZEIKBN_DEN_OUT_NRM_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_DEN_OUT_REV_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_SIHA_NRM_KAZEI As String = "課対仕入別"
    Private Const C_SIR_ZEIKBN_SIHA_REV_KAZEI As String = "課対仕返別"
    Private Const C_SIR_ZEIKBN_SIHA_NRM_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_SIHA_REV_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_SIHA_TAX As String = "課対仕入内"
    Private Const C_SIR_ZEIKBN_SIHA_TYOSEI_NRM_KAZEI As String = "課対仕入内"
    Private Const C_SIR_ZEIKBN_SIHA_TYOSEI_REV_KAZEI As String = "課対仕返内"
    Private Const C_SIR_ZEIKBN_SIHA_TYOSEI_NRM_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_SIHA_TYOSEI_REV_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_SIHA_TYOSEI_TAX As String = "課対仕入内"
    Private Const C_SIR_ZEIKBN_NONE_NRM As String = "対象外"
    Private Const C_SIR_ZEIKBN_NONE_REV As String = "対象外"
    Private Const C_SIR_ZEIKBN_GOKEI_NRM_KAZEI As String = "課対仕入内"
    Private Const C_SIR_ZEIKBN_GOKEI_REV_KAZEI As String = "課対仕返内"
    Private Const C_SIR_ZEIKBN_GOKEI_NRM_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_GOKEI_REV_HIKAZEI As String = "対象外"
    Private Const C_SIR_ZEIKBN_GOKEI_TAX As String = "課対仕入内"

    '-----------------------------------------------------------------
    '	Name			:SiwakeProc
    '	Content			:仕訳作成バッチ
    '-----------------------------------------------------------------
    Public Function SiwakeProc(ByVal PI_OwnerForm As Form, _
                               ByVal PI_SyoriTime As String, _
                               ByRef PO_ErrMsg As String) As Integer
        ' Declared outside Try and set to Nothing so Finally can test it even when construction
        ' never ran or threw.
        Dim wFRM_Processing As FRM_COM09_001 = Nothing

        ' True only between a successful BeginTrans and the Commit. Finally rolls back whenever it
        ' is still set, which covers every Exit Function, every Return -100 and every exception.
        Dim bTrnStarted As Boolean = False

        '変数定義
        Dim nRet As Integer

        ' These four values are filled only by the lookup in the Sha stage and are then passed to
        ' both Sha read passes. When the lookup option is off, or Sha is disabled, they keep these
        ' empty and zero defaults.
        Dim sYosanString As String = ""
        Dim sKarikataCode As String = ""
        Dim nKamokuEdaOn As Integer = 0
        Dim nKymkRenBn As Integer = 0

        ' Default result. Every bare Exit Function and the Catch path return -255. Only the
        ' no-data case (15), the pass-through -100 and success (0) replace it.
        SiwakeProc = -255

        Try
            PO_ErrMsg = ""

            ' Each array restarts with a single element, so nothing from a previous run remains.
            ' The no-data check after stage (3) treats a length of 1 as holding nothing.
            ReDim g_UriSiwake(0)
            ReDim g_NykSiwake(0)
            ReDim g_SirSiwake(0)
            ReDim g_ShaSiwake(0)
            ' g_SiwakeByKessan is reset the same way before MakeSiwakeByKessan fills it later in
            ' the run.
            ReDim g_SiwakeByKessan(0)

            ' The progress form is created before the transaction starts, so it exists and gets
            ' closed by Finally even when BeginTrans fails.
            wFRM_Processing = New FRM_COM09_001(PI_OwnerForm, True, New String() {C_NOTICE_MAKE_WK, _
                                                                                   C_NOTICE_SET_KIN, _
                                                                                   C_NOTICE_READ_WK, _
                                                                                   C_NOTICE_UPDATE_DB, _
                                                                                   C_NOTICE_WRITE_TXT})

            'トランザクション開始
            If FK01.gcnnMain.BeginTrans() <> 0 Then
                ' No transaction exists yet, so bTrnStarted stays False and Finally does not call
                ' RollBack.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Set right after BeginTrans succeeds, so the work-table clearing below and every
            ' later step run inside the transaction.
            bTrnStarted = True

            'テーブルクリア
            If Delete_WF21_SIWAKE_XXX_All(PO_ErrMsg) <> 0 Then
                ' The delete routine writes its own message into PO_ErrMsg, and the result stays
                ' -255.
                Exit Function
            End If

            ' Runs once, after the tables are cleared and before the first stage. A failure ends
            ' the run with the message it wrote.
            If SetStepInfo(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            '課税区分マスタを取得
            nRet = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            ' FK14_SetKazeiInfo fills m_KazeiAll anew on each run. A return of 15 is replaced with
            ' a system-error message saying the master is empty. Any other non-zero keeps the
            ' message the routine wrote. Both cases return -255.
            Select Case nRet
                Case 15
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                "（課税区分マスタのデータが空です。）"
                    Exit Function
                Case Is <> 0
                    Exit Function
            End Select

            '(1)ワークデータ作成
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                ' Stage (1) runs for each ledger whose transfer mode is not None, in the order
                ' Uri, Nyk, Sir, Sha. Any non-zero result stops the run: -100 is returned to the
                ' caller unchanged, and anything else returns -255. In both cases Finally rolls
                ' back.
                nRet = MakeWkData_Uri(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then
                        Return -100
                    Else
                        Exit Function
                    End If
                End If
            End If

            If g_nNykTenkiKbn <> genmTenkiKbn.None Then
                ' Same handling as Uri: a -100 passes through, and any other non-zero ends with
                ' -255.
                nRet = MakeWkData_Nyk(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then
                        Return -100
                    Else
                        Exit Function
                    End If
                End If
            End If

            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRet = MakeWkData_Sir(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then
                        Return -100
                    Else
                        Exit Function
                    End If
                End If
            End If

            If g_nShaTenkiKbn <> genmTenkiKbn.None Then
                nRet = MakeWkData_Sha(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then
                    If nRet = -100 Then
                        Return -100
                    Else
                        Exit Function
                    End If
                End If
            End If

            '(2)借方/貸方金額設定
            If g_nUriTenkiKbn <> genmTenkiKbn.None Then
                ' Stage (2) covers only Uri and Sir; Nyk and Sha work data go straight to
                ' aggregation. Here there is no -100 pass-through, so any non-zero result returns
                ' -255.
                nRet = UpdateWkData_Uri(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then
                    Exit Function
                End If
            End If

            If g_nSirTenkiKbn <> genmTenkiKbn.None Then
                nRet = UpdateWkData_Sir(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then
                    Exit Function
                End If
            End If

            '(3)ワークデータ集計

            Select Case g_nUriTenkiKbn

                ' The transfer mode picks one of four aggregation routines. None matches no Case,
                ' so a disabled ledger adds nothing to g_UriSiwake.
                Case genmTenkiKbn.Denpyo

                    ' An extra pass with the flag True runs first, but only when the output mode
                    ' is Mi and gunyAKAKUROTENKI_KBN is Ari. The pass with False always follows.
                    ' Example: Mi with Ari makes two calls, Mi with the setting off makes one, and
                    ' any non-Mi mode makes one.
                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Uri_1_Denpyo(wFRM_Processing, True, PO_ErrMsg)
                        ' Only negative results stop the run here, so a positive return from a
                        ' read routine lets processing continue. Stage (1), by contrast, stops on
                        ' any non-zero.
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Uri_1_Denpyo(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                ' Same two-pass pattern as Denpyo, using the DayGrp routine.
                Case genmTenkiKbn.DayGrp

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Uri_2_DayGrp(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Uri_2_DayGrp(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                ' Same two-pass pattern as Denpyo, using the ToriskGrp routine.
                Case genmTenkiKbn.ToriskGrp

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Uri_3_ToriskGrp(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Uri_3_ToriskGrp(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                ' Same two-pass pattern as Denpyo, using the Gokei routine.
                Case genmTenkiKbn.Gokei

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Uri_4_Gokei(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Uri_4_Gokei(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

            End Select


            Select Case g_nNykTenkiKbn

                ' Nyk repeats the Uri pattern: the mode chooses the routine, an extra True pass
                ' runs for Mi with Ari, and only negative results stop the run.
                Case genmTenkiKbn.Denpyo

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Nyk_1_Denpyo(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Nyk_1_Denpyo(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                Case genmTenkiKbn.DayGrp

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Nyk_2_DayGrp(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Nyk_2_DayGrp(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                Case genmTenkiKbn.ToriskGrp

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Nyk_3_ToriskGrp(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Nyk_3_ToriskGrp(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                Case genmTenkiKbn.Gokei

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Nyk_4_Gokei(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Nyk_4_Gokei(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

            End Select


            Select Case g_nSirTenkiKbn

                ' Sir repeats the same pattern and fills g_SirSiwake.
                Case genmTenkiKbn.Denpyo

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sir_1_Denpyo(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sir_1_Denpyo(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                Case genmTenkiKbn.DayGrp

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sir_2_DayGrp(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sir_2_DayGrp(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                Case genmTenkiKbn.ToriskGrp

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sir_3_ToriskGrp(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sir_3_ToriskGrp(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                Case genmTenkiKbn.Gokei

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sir_4_Gokei(wFRM_Processing, True, PO_ErrMsg)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sir_4_Gokei(wFRM_Processing, False, PO_ErrMsg)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

            End Select


            Select Case g_nShaTenkiKbn

                ' Unlike the other ledgers, each Sha case can first run a lookup that fills the
                ' four values declared at the top. Those values then go to both passes.
                Case genmTenkiKbn.Denpyo

                    ' The lookup runs only when gunyMIHARAI_OPTION is Ari. Its result is checked
                    ' with a non-zero test, so even a positive value counts as failure here,
                    ' unlike the read routines below.
                    If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        nRet = Read_C81_YAYOI_MiharaiKmk(g_nShaTenkiKbn, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn, PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        ' Both passes receive the same four lookup values. With the option off
                        ' they receive the empty and zero defaults.
                        nRet = ReadWkData_Sha_1_Denpyo(wFRM_Processing, True, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sha_1_Denpyo(wFRM_Processing, False, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                ' Same lookup-then-two-pass sequence as Denpyo, using the DayGrp routine.
                Case genmTenkiKbn.DayGrp

                    If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        nRet = Read_C81_YAYOI_MiharaiKmk(g_nShaTenkiKbn, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn, PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sha_2_DayGrp(wFRM_Processing, True, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sha_2_DayGrp(wFRM_Processing, False, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                ' Same lookup-then-two-pass sequence, using the ToriskGrp routine.
                Case genmTenkiKbn.ToriskGrp

                    If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        nRet = Read_C81_YAYOI_MiharaiKmk(g_nShaTenkiKbn, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn, PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sha_3_ToriskGrp(wFRM_Processing, True, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sha_3_ToriskGrp(wFRM_Processing, False, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

                ' Same lookup-then-two-pass sequence, using the Gokei routine.
                Case genmTenkiKbn.Gokei

                    If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        nRet = Read_C81_YAYOI_MiharaiKmk(g_nShaTenkiKbn, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn, PO_ErrMsg)
                        If nRet <> 0 Then
                            Exit Function
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                        nRet = ReadWkData_Sha_4_Gokei(wFRM_Processing, True, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                        If nRet < 0 Then
                            If nRet = -100 Then
                                Return -100
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    nRet = ReadWkData_Sha_4_Gokei(wFRM_Processing, False, PO_ErrMsg, sYosanString, sKarikataCode, nKamokuEdaOn, nKymkRenBn)
                    If nRet < 0 Then
                        If nRet = -100 Then
                            Return -100
                        Else
                            Exit Function
                        End If
                    End If

            End Select

            ' If all four arrays are still at their initial single element, stage (3) produced
            ' nothing. Disabled ledgers also stay at length 1. Example: only Uri enabled and no
            ' entries produced gives 15 with this message. The transaction is still open, so
            ' Finally rolls back the table clearing too.
            If g_UriSiwake.Length <= 1 AndAlso _
               g_NykSiwake.Length <= 1 AndAlso _
               g_SirSiwake.Length <= 1 AndAlso _
               g_ShaSiwake.Length <= 1 Then
                SiwakeProc = 15
                PO_ErrMsg = "出力対象のデータがありません。"
                Exit Function
            End If

            '(3.5)複合科目の集計
            If g_bUriFukugou = True Then
                ' Combining is decided per ledger by its flag. The Uri and Sha arrays go through
                ' Fukugou_KariKmk, and the Nyk and Sir arrays go through Fukugou_KasiKmk. This
                ' runs after aggregation and before MakeSiwakeByKessan.
                nRet = Fukugou_KariKmk(g_UriSiwake, PO_ErrMsg)
                If nRet <> 0 Then
                    Exit Function
                End If
            End If

            ' The Nyk flag is ReceiptCombined, named differently from g_bUriFukugou but used the
            ' same way.
            If ReceiptCombined = True Then
                nRet = Fukugou_KasiKmk(g_NykSiwake, PO_ErrMsg)
                If nRet <> 0 Then
                    Exit Function
                End If
            End If

            If PurchaseCombined = True Then
                nRet = Fukugou_KasiKmk(g_SirSiwake, PO_ErrMsg)
                If nRet <> 0 Then
                    Exit Function
                End If
            End If

            If PaymentCombined = True Then
                ' Sha shares the Kari routine with Uri, not the Kasi routine used for Nyk and Sir.
                nRet = Fukugou_KariKmk(g_ShaSiwake, PO_ErrMsg)
                If nRet <> 0 Then
                    Exit Function
                End If
            End If

            '(3.6)仕訳の分類
            nRet = MakeSiwakeByKessan(PO_ErrMsg)
            ' Runs after every combine step and before any source-table update. A failure returns
            ' -255 with the message it wrote.
            If nRet <> 0 Then
                Exit Function
            End If

            '(4)ふくろうデータ更新
            If g_nOutKbn = genmOutKbn.Mi _
            And g_nUriTenkiKbn <> genmTenkiKbn.None Then

                ' Stage (4) runs only in Mi mode and only for an enabled ledger, so a run in any
                ' other mode leaves these tables untouched and only records the run and writes
                ' text. For Uri and Sir, Ari adds a log update followed by an _Off update.
                nRet = Update_D11_URI_HD_All(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then Exit Function

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                    ' The log update comes before the _Off update, and each step stops the run on
                    ' any non-zero result.
                    nRet = Update_DR11_URI_HD_LOG_All(wFRM_Processing, PO_ErrMsg)
                    If nRet <> 0 Then Exit Function

                    nRet = Update_D11_URI_HD_All_Off(wFRM_Processing, PO_ErrMsg)
                    If nRet <> 0 Then Exit Function
                End If
            End If

            If g_nOutKbn = genmOutKbn.Mi _
            And g_nNykTenkiKbn <> genmTenkiKbn.None Then

                ' For Nyk, Ari adds only the log update; there is no _Off step.
                nRet = Update_D71_NYUKN_HD_All(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then Exit Function

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    nRet = Update_DR71_NYUKN_HD_LOG_All(wFRM_Processing, PO_ErrMsg)
                    If nRet <> 0 Then Exit Function
                End If
            End If

            If g_nOutKbn = genmOutKbn.Mi _
            And g_nSirTenkiKbn <> genmTenkiKbn.None Then

                ' Sir follows the Uri sequence: header update, then with Ari the log update and
                ' the _Off update.
                nRet = Update_D31_SIR_HD_All(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then Exit Function

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                    nRet = Update_DR31_SIR_HD_LOG_All(wFRM_Processing, PO_ErrMsg)
                    If nRet <> 0 Then Exit Function

                    nRet = Update_D31_SIR_HD_All_Off(wFRM_Processing, PO_ErrMsg)
                    If nRet <> 0 Then Exit Function
                End If
            End If

            If g_nOutKbn = genmOutKbn.Mi _
            And g_nShaTenkiKbn <> genmTenkiKbn.None Then

                ' Sha follows the Nyk sequence: header update, then with Ari only the log update.
                nRet = Update_D81_SHA_HD_All(wFRM_Processing, PO_ErrMsg)
                If nRet <> 0 Then Exit Function

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    nRet = Update_DR81_SHA_HD_LOG_All(wFRM_Processing, PO_ErrMsg)
                    If nRet <> 0 Then Exit Function
                End If
            End If

            ' Runs in every output mode with the caller's processing time, after the updates and
            ' before text output, so it is rolled back if the text step fails.
            nRet = Insert_C33_KOUSIN(wFRM_Processing, PI_SyoriTime, PO_ErrMsg)
            If nRet <> 0 Then Exit Function

            'テキストファイル出力
            nRet = MakeSiwakeTxt(wFRM_Processing, PI_SyoriTime, g_bNeedTxtHeader, PO_ErrMsg)
            ' The text is written while the transaction is still open. If MakeSiwakeTxt fails,
            ' including with -100, all database changes of the run are rolled back, but the
            ' database rollback does not cover the file.
            If nRet <> 0 Then
                If nRet = -100 Then
                    Return -100
                Else
                    Exit Function
                End If
            End If

            ' Commit comes last, after the text file. Clearing bTrnStarted right after it stops
            ' Finally from rolling back committed work.
            FK01.gcnnMain.Commit()
            bTrnStarted = False

            ' This is the only place that returns 0.
            SiwakeProc = 0

        Catch exc As System.Exception
            'エラー処理
            Dim sMsg As String
            ' Frame 0 of a stack trace created here is this method's own frame. The message
            ' therefore names this module and SiwakeProc rather than the place the exception was
            ' thrown, and the result stays -255.
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            sMsg = exc.Message & vbNewLine & vbNewLine & sFrame.GetMethod().ReflectedType.ToString() & vbNewLine & sFrame.GetMethod().Name
            PO_ErrMsg = sMsg
        Finally
            ' Any exit that leaves the flag set is rolled back here, including Return -100, Exit
            ' Function and exceptions.
            If bTrnStarted Then
                FK01.gcnnMain.RollBack()
                bTrnStarted = False
            End If
            ' Closing the progress form has its own Try, and its errors are swallowed, so a
            ' failure there cannot replace the result or PO_ErrMsg.
            Try
                If wFRM_Processing IsNot Nothing Then
                    wFRM_Processing.Close()
                    wFRM_Processing = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

End Module
