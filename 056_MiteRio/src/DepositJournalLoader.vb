' Builds accounting journal entries from four sources (sales, receipts, purchases and payments)
' inside one database transaction, then writes them to a text file. SiwakeProc drives the run in a
' fixed order: it resets the module-level entry arrays, clears the four work tables, runs the
' build and update steps, then the read passes, then the compound splits, the closing-date
' pattern, the source flag updates, the update log and the text output. The public fields
' configure a run and are read throughout it, so they must be set before the call. The arrays
' carry entries from the read steps to the later steps. Any failure jumps out, rolls back
' everything done so far and closes the progress window; only a full success commits.
Partial Module DepositJournalLoader

    ''' <summary>
    ''' These five captions are handed to the progress window in this order.
    ''' </summary>
    Const C_NOTICE_MAKE_WK As String = "ワークデータ作成"
    Const C_NOTICE_SET_KIN As String = "借方/貸方金額設定"
    Const C_NOTICE_READ_WK As String = "ワークデータ集計"
    Const C_NOTICE_UPDATE_DB As String = "ふくろうデータ更新"
    Const C_NOTICE_WRITE_TXT As String = "仕訳テキスト出力"

    ''' <summary>
    ''' Only the first line of a voucher and a single-line voucher carry "*"; middle and last lines
    ''' get a blank.
    ''' </summary>
    Const C_DENPYO_FL_FIRST As String = "*"
    ''' <summary>
    ''' MIDDLE and LAST both hold a blank, so this flag alone cannot tell a middle line from a last
    ''' line. It shows only where a voucher begins, with FIRST and ALONE both marked "*".
    ''' </summary>
    Const C_DENPYO_FL_MIDDLE As String = " "
    Const C_DENPYO_FL_LAST As String = " "
    Const C_DENPYO_FL_ALONE As String = "*"

    Const C_KIN_KETA As Integer = 13
    Const C_ZEI_KETA As Integer = 13

    Const C_CHR_SEPARATER As String = ","

    ''' <summary>
    ''' In VB a doubled quote inside a literal stands for one quote character, so both enclosing
    ''' constants hold a single double-quote character.
    ''' </summary>
    Const C_CHR_KAKOMI_MOJI As String = """"
    Const C_CHR_KAKOMI_OTHER As String = """"

    ''' <summary>
    ''' This and the tax-rate, business and tax-category blank codes are fixed-width runs of spaces
    ''' (two, four, four and four), not empty strings, so their width matters to anything that pads
    ''' or aligns fields.
    ''' </summary>
    Const C_DENPYO_KBN_CD As String = "  "

    Const C_YOUTO_KBN As Integer = 0
    Const C_BMN_SITEI_HOU As Integer = 1
    Const C_SEIRI_KBN As Integer = 0
    Const C_DENPYO_INPUT_TYPE As Integer = 0

    Const C_ZEIRIT_KBN_CD As String = "    "
    Const C_JIGYO_KBN_CD As String = "    "

    ''' <summary>
    ''' The per-source constants below take these two values. DEN_IN, GOKEI and every _TAX constant
    ''' use "2"; DEN_OUT, NONE and the remaining SEIQ and SIHA constants use "1".
    ''' </summary>
    Const C_ZEIKEISAN_BLANK As String = "1"
    Const C_ZEIKEISAN_ON As String = "2"

    Const C_ZEIKBN_BLANK As String = "    "

    ''' <summary>
    ''' In every sales group the NRM and REV entries hold the same value, so choosing between normal
    ''' and reverse never changes the result here; only the TAX entries of SEIQ and SEIQ_TYOSEI
    ''' differ from their NRM partner.
    ''' </summary>
    Const C_URI_ZEIKEISAN_DEN_IN_NRM As String = "2"
    Const C_URI_ZEIKEISAN_DEN_IN_REV As String = "2"
    Const C_URI_ZEIKEISAN_DEN_OUT_NRM As String = "1"
    Const C_URI_ZEIKEISAN_DEN_OUT_REV As String = "1"

    Const C_URI_ZEIKEISAN_SEIQ_NRM As String = "1"
    Const C_URI_ZEIKEISAN_SEIQ_REV As String = "1"
    Const C_URI_ZEIKEISAN_SEIQ_TAX As String = "2"
    Const C_URI_ZEIKEISAN_SEIQ_TYOSEI_NRM As String = "1"
    Const C_URI_ZEIKEISAN_SEIQ_TYOSEI_REV As String = "1"
    Const C_URI_ZEIKEISAN_SEIQ_TYOSEI_TAX As String = "2"

    Const C_URI_ZEIKEISAN_NONE_NRM As String = "1"
    Const C_URI_ZEIKEISAN_NONE_REV As String = "1"

    Const C_URI_ZEIKEISAN_GOKEI_NRM As String = "2"
    Const C_URI_ZEIKEISAN_GOKEI_REV As String = "2"
    Const C_URI_ZEIKEISAN_GOKEI_TAX As String = "2"

    ''' <summary>
    ''' The purchase table mirrors the sales table value for value, with SIHA in place of SEIQ. A
    ''' change to one side does not carry to the other, so the two must be edited together to stay
    ''' aligned.
    ''' </summary>
    Const C_SIR_ZEIKEISAN_DEN_IN_NRM As String = "2"
    Const C_SIR_ZEIKEISAN_DEN_IN_REV As String = "2"
    Const C_SIR_ZEIKEISAN_DEN_OUT_NRM As String = "1"
    Const C_SIR_ZEIKEISAN_DEN_OUT_REV As String = "1"

    Const C_SIR_ZEIKEISAN_SIHA_NRM As String = "1"
    Const C_SIR_ZEIKEISAN_SIHA_REV As String = "1"
    Const C_SIR_ZEIKEISAN_SIHA_TAX As String = "2"
    Const C_SIR_ZEIKEISAN_SIHA_TYOSEI_NRM As String = "1"
    Const C_SIR_ZEIKEISAN_SIHA_TYOSEI_REV As String = "1"
    Const C_SIR_ZEIKEISAN_SIHA_TYOSEI_TAX As String = "2"

    Const C_SIR_ZEIKEISAN_NONE_NRM As String = "1"
    Const C_SIR_ZEIKEISAN_NONE_REV As String = "1"

    Const C_SIR_ZEIKEISAN_GOKEI_NRM As String = "2"
    Const C_SIR_ZEIKEISAN_GOKEI_REV As String = "2"
    Const C_SIR_ZEIKEISAN_GOKEI_TAX As String = "2"


    ''' <summary>
    ''' These arrays are resized at the start of every SiwakeProc call, so entries never carry over
    ''' between runs.
    ''' </summary>
    Public g_UriSiwake() As gtypSiwakeRec
    Public g_NykSiwake() As gtypSiwakeRec
    Public g_SirSiwake() As gtypSiwakeRec
    Public g_ShaSiwake() As gtypSiwakeRec
    ''' <summary>
    ''' This array is reset together with the four entry arrays but is left out of the no-data check
    ''' in SiwakeProc, which looks only at the four source arrays.
    ''' </summary>
    Public g_SiwakeByKessan() As gtypSiwakeByKessan

    ''' <summary>
    ''' Flag updates and the red/black pass run only while this is Mi.
    ''' </summary>
    Public g_nOutKbn As genmOutKbn = genmOutKbn.Mi

    Public VoucherDateFrom As String = ""
    Public VoucherDateTo As String = ""

    Public g_sSiwakeTxt_FullPath As String = ""

    ''' <summary>
    ''' Passed unchanged to MakeSiwakeTxt.
    ''' </summary>
    Public g_bNeedTxtHeader As Boolean = True

    Public g_nSyutuKjn As genmSyutuKjn = genmSyutuKjn.Den
    ''' <summary>
    ''' A zero transfer setting skips that section's build, update and flag steps. In the read phase
    ''' only Denpyo, DayGrp, ToriskGrp and Gokei start a read, so any other value reads nothing for
    ''' that section.
    ''' </summary>
    Public g_nUriTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nNykTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nSirTenkiKbn As genmTenkiKbn = genmTenkiKbn.None
    Public g_nShaTenkiKbn As genmTenkiKbn = genmTenkiKbn.None

    ''' <summary>
    ''' These four flags are tested on their own, without looking at the section's transfer setting,
    ''' so a split can be called for a section that was skipped everywhere else.
    ''' </summary>
    Public g_bUriFukugou As Boolean = False
    Public ReceiptCompound As Boolean = False
    Public PurchaseCompound As Boolean = False
    Public PaymentCompound As Boolean = False

    Public g_nUriTekiyou As genmTekiyou = genmTekiyou.TekiNm
    Public DepositDescriptionMode As genmTekiyou = genmTekiyou.TekiNm
    Public DescriptionKindSetting As genmTekiyou = genmTekiyou.TekiNm
    Public PaymentSummaryKind As genmTekiyou = genmTekiyou.TekiNm

    Private m_Step_MakeWk As typStepInfo
    Private m_Step_SetKin As typStepInfo
    Private m_Step_ReadWk As typStepInfo
    Private m_Step_UpdateDb As typStepInfo
    Private m_Step_WriteTxt As typStepInfo

    ''' <summary>
    ''' Builds, flags and writes all journal entries in one transaction. Returns 0 on success and 15
    ''' when no section produced any entry. Returns -100 when a work, read or text step returned
    ''' -100, and -255 for any other failure. PO_ErrMsg carries the message.
    ''' </summary>
    Public Function SiwakeProc(ByVal PI_OwnerForm As Form, _
                               ByVal PI_SyoriTime As String, _
                               ByRef PO_ErrMsg As String) As Integer
        ' Every GoTo Err_Exit leaves the Try block, so Finally still runs and rolls back. The
        ' result stays -255 unless it was set just before the jump.
        SiwakeProc = -255

        ' Holds the result of the latest step only; each call overwrites it, so it must be checked
        ' before the next step runs.
        Dim FuncRetc As Integer
        Dim bInTrans As Boolean = False

        ' Starts as Nothing so that Finally can tell whether the progress window was ever created.
        ' If the constructor throws, Close is skipped instead of being called on Nothing.
        Dim frmCom As FRM_COM09_001 = Nothing

        '振票関連
        Dim sFURI_KMK_CD As String = ""
        Dim sURI_FURI_CD As String = ""

        Try
            ' Cleared first so that a message left from an earlier call cannot show up on success.
            ' Failure paths either set it here or rely on the called step having written it
            ' through the shared ByRef argument.
            PO_ErrMsg = ""

            ' Each array starts with one element at index 0. The emptiness check below counts that
            ' element as nothing, so a section with no entries keeps Length 1.
            ReDim g_UriSiwake(0)
            ReDim g_NykSiwake(0)
            ReDim g_SirSiwake(0)
            ReDim g_ShaSiwake(0)
            ReDim g_SiwakeByKessan(0)

            'フォームクラス生成
            frmCom = New FRM_COM09_001(PI_OwnerForm, True, _
                                       {C_NOTICE_MAKE_WK, C_NOTICE_SET_KIN, C_NOTICE_READ_WK, _
                                        C_NOTICE_UPDATE_DB, C_NOTICE_WRITE_TXT})

            ' The transaction opens before the work tables are cleared, so the deletes are undone
            ' with everything else on failure.
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                ' bInTrans is still False at this point, so Finally will not roll back a
                ' transaction that never started.
                GoTo Err_Exit
            End If
            ' Set only after BeginTrans succeeds; Finally rolls back whenever this is still True.
            bInTrans = True


            'ワーク削除
            FuncRetc = Delete_WF23_SIWAKE_XXX_All(PO_ErrMsg)
            ' Per its contract the delete returns only 0 or -255, so this check does not map -100
            ' and the result stays -255.
            If FuncRetc <> 0 Then
                GoTo Err_Exit
            End If

            'ステップ情報セット
            FuncRetc = SetStepInfo(PO_ErrMsg)
            ' Runs after the work tables are cleared and before any step that receives frmCom. Any
            ' non-zero code aborts with -255, because this check has no -100 mapping.
            If FuncRetc <> 0 Then
                GoTo Err_Exit
            End If

            '売掛金仕訳
            If g_nUriTenkiKbn <> 0 Then
                ' A section whose transfer setting is zero is skipped in the work, read and
                ' flag-update phases. All four work tables are built before any UpdateWkData pass
                ' runs.
                FuncRetc = MakeWkData_Uri(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    ' -100 is passed through so the caller can tell it apart from other failures.
                    ' Any other non-zero code leaves -255; for example, a build step returning -3
                    ' makes SiwakeProc return -255.
                    If FuncRetc = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo Err_Exit
                End If
            End If

            '入金仕訳
            If g_nNykTenkiKbn <> 0 Then
                ' Each section's check is independent, so receipts are built even when sales were
                ' skipped. A failure here still undoes the sales build through the rollback.
                FuncRetc = MakeWkData_Nyk(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    If FuncRetc = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo Err_Exit
                End If
            End If

            '買掛金仕訳
            If g_nSirTenkiKbn <> 0 Then
                FuncRetc = MakeWkData_Sir(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    If FuncRetc = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo Err_Exit
                End If
            End If

            '支払仕訳
            If g_nShaTenkiKbn <> 0 Then
                FuncRetc = MakeWkData_Sha(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    If FuncRetc = -100 Then
                        SiwakeProc = -100
                    End If
                    GoTo Err_Exit
                End If
            End If


            '売上データ作成
            If g_nUriTenkiKbn <> 0 Then
                ' Only sales and purchases get this pass, and it runs after all four work tables
                ' exist.
                FuncRetc = UpdateWkData_Uri(frmCom, PO_ErrMsg)
                ' Unlike the build and read steps, this check does not map -100. A return of -100
                ' from either update pass therefore makes SiwakeProc return -255.
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If
            End If

            '仕入データ作成
            If g_nSirTenkiKbn <> 0 Then
                FuncRetc = UpdateWkData_Sir(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If
            End If


            '売上仕訳データ読み込み
            Select Case g_nUriTenkiKbn
                ' The four cases run the same two-pass pattern with a different reader. If
                ' g_nUriTenkiKbn matches none of them, no sales read happens and g_UriSiwake keeps
                ' only its index-0 element.
                Case genmTenkiKbn.Denpyo
                    ' And evaluates both comparisons every time; both are plain field reads, so
                    ' nothing depends on short-circuiting.
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        ' The True pass runs only when output mode is Mi and red/black transfer is
                        ' Ari, and it always runs before the False pass of the same section. Read
                        ' steps abort only on a negative code; a positive return carries on to the
                        ' next step.
                        FuncRetc = ReadWkData_Uri_1_Denpyo(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Uri_1_Denpyo(frmCom, False, PO_ErrMsg)
                    ' Worked cases for this check: a return of 3 continues to the next section,
                    ' -100 makes SiwakeProc return -100, and -7 returns -255.
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Uri_2_DayGrp(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Uri_2_DayGrp(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Uri_3_ToriskGrp(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Uri_3_ToriskGrp(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Uri_4_Gokei(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Uri_4_Gokei(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If
            End Select

            '入金仕訳データ読み込み
            Select Case g_nNykTenkiKbn
                ' Receipt reads start only after every sales pass has finished, so a failed sales
                ' read stops the run before any receipt read.
                Case genmTenkiKbn.Denpyo
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Nyk_1_Denpyo(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Nyk_1_Denpyo(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Nyk_2_DayGrp(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Nyk_2_DayGrp(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If


                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Nyk_3_ToriskGrp(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Nyk_3_ToriskGrp(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Nyk_4_Gokei(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Nyk_4_Gokei(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If
            End Select

            '仕入仕訳データ読み込み
            Select Case g_nSirTenkiKbn
                ' The purchase reads follow the same rules: the True pass runs only in Mi mode
                ' with red/black transfer Ari, and only a negative code aborts.
                Case genmTenkiKbn.Denpyo
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sir_1_Denpyo(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sir_1_Denpyo(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.DayGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sir_2_DayGrp(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sir_2_DayGrp(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If


                Case genmTenkiKbn.ToriskGrp
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sir_3_ToriskGrp(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sir_3_ToriskGrp(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.Gokei
                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sir_4_Gokei(frmCom, True, PO_ErrMsg)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sir_4_Gokei(frmCom, False, PO_ErrMsg)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If
            End Select

            '支払仕訳データ読み込み
            Select Case g_nShaTenkiKbn
                Case genmTenkiKbn.Denpyo
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        ' Only with the MIHARAI option is this read, filling sFURI_KMK_CD and
                        ' sURI_FURI_CD. Otherwise both reach the payment read steps as initialized
                        ' above. Unlike the reads, any non-zero result here aborts.
                        FuncRetc = Read_C83_BUGYO_MiharaiKmk(g_nShaTenkiKbn, sFURI_KMK_CD, sURI_FURI_CD, PO_ErrMsg)
                        If FuncRetc <> 0 Then
                            GoTo Err_Exit
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        ' Both passes receive the same two codes, which are read once per run just
                        ' above, so the True and False passes use identical transfer accounts.
                        FuncRetc = ReadWkData_Sha_1_Denpyo(frmCom, True, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sha_1_Denpyo(frmCom, False, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.DayGrp
                    ' The MIHARAI read is repeated inside each case, so a payment setting that
                    ' matches no case skips it along with both passes.
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        FuncRetc = Read_C83_BUGYO_MiharaiKmk(g_nShaTenkiKbn, sFURI_KMK_CD, sURI_FURI_CD, PO_ErrMsg)
                        If FuncRetc <> 0 Then
                            GoTo Err_Exit
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sha_2_DayGrp(frmCom, True, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sha_2_DayGrp(frmCom, False, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.ToriskGrp
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        FuncRetc = Read_C83_BUGYO_MiharaiKmk(g_nShaTenkiKbn, sFURI_KMK_CD, sURI_FURI_CD, PO_ErrMsg)
                        If FuncRetc <> 0 Then
                            GoTo Err_Exit
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sha_3_ToriskGrp(frmCom, True, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sha_3_ToriskGrp(frmCom, False, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If

                Case genmTenkiKbn.Gokei
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        FuncRetc = Read_C83_BUGYO_MiharaiKmk(g_nShaTenkiKbn, sFURI_KMK_CD, sURI_FURI_CD, PO_ErrMsg)
                        If FuncRetc <> 0 Then
                            GoTo Err_Exit
                        End If
                    End If

                    If g_nOutKbn = genmOutKbn.Mi And gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                        FuncRetc = ReadWkData_Sha_4_Gokei(frmCom, True, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                        If FuncRetc < 0 Then
                            If FuncRetc = -100 Then
                                SiwakeProc = -100
                            End If
                            GoTo Err_Exit
                        End If
                    End If

                    FuncRetc = ReadWkData_Sha_4_Gokei(frmCom, False, PO_ErrMsg, sFURI_KMK_CD, sURI_FURI_CD)
                    If FuncRetc < 0 Then
                        If FuncRetc = -100 Then
                            SiwakeProc = -100
                        End If
                        GoTo Err_Exit
                    End If
            End Select

            ' Index 0 is the element left by the ReDim above, so Length <= 1 means a section added
            ' no entries. Return code 15 still goes through Finally, so the work-table deletes and
            ' builds are rolled back.
            If g_UriSiwake.Length <= 1 _
            AndAlso g_NykSiwake.Length <= 1 _
            AndAlso g_SirSiwake.Length <= 1 _
            AndAlso g_ShaSiwake.Length <= 1 Then

                ' All four arrays at Length 1 means nothing was read, so the run stops here with
                ' 15 and the no-data message. If any single array reaches Length 2 (one entry past
                ' index 0), the check fails and the run carries on.
                SiwakeProc = 15
                PO_ErrMsg = "出力対象のデータがありません。"
                GoTo Err_Exit
            End If

            '売掛金仕訳複合分割
            If g_bUriFukugou = True Then
                ' Sales and payments are split with Fukugou_KariKmk, receipts and purchases with
                ' Fukugou_KasiKmk.
                FuncRetc = Fukugou_KariKmk(g_UriSiwake, PO_ErrMsg)
                ' The splits run only after the no-data check, so a run where every array is empty
                ' never reaches them. A single section's array may still hold only index 0 when it
                ' is split.
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If
            End If
            '入金仕訳複合分割
            If ReceiptCompound = True Then
                FuncRetc = Fukugou_KasiKmk(g_NykSiwake, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If
            End If
            '仕入仕訳複合分割
            If PurchaseCompound = True Then
                FuncRetc = Fukugou_KasiKmk(g_SirSiwake, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If
            End If
            '支払仕訳複合分割
            If PaymentCompound = True Then
                FuncRetc = Fukugou_KariKmk(g_ShaSiwake, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If
            End If

            '決算日別仕訳パターンの作成
            FuncRetc = MakeSiwakeByKessan(PO_ErrMsg)
            ' It takes no array argument and is called only after all four splits have finished.
            ' Any non-zero code aborts with -255.
            If FuncRetc <> 0 Then
                GoTo Err_Exit
            End If

            '売掛金仕訳データに仕訳フラグを更新
            If g_nOutKbn = genmOutKbn.Mi And g_nUriTenkiKbn <> 0 Then
                ' Source records are flagged only in Mi output mode, and only after every entry is
                ' built and split. These flag updates roll back if the update log or text file
                ' step fails.
                FuncRetc = Update_D11_URI_HD_All(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If

                '赤黒伝票を発生する場合のみ。
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    ' For sales and purchases the log update runs after the main flag update and
                    ' before the _Off update. Receipts and payments have only the log update.
                    FuncRetc = Update_DR11_URI_HD_LOG_All(frmCom, PO_ErrMsg)
                    If FuncRetc <> 0 Then
                        GoTo Err_Exit
                    End If

                    ' For sales, this runs last. If it fails, the main flag update and log update
                    ' that just ran are rolled back with everything else.
                    FuncRetc = Update_D11_URI_HD_All_Off(frmCom, PO_ErrMsg)
                    If FuncRetc <> 0 Then
                        GoTo Err_Exit
                    End If
                End If
            End If

            '入金仕訳データに仕訳フラグを更新
            If g_nOutKbn = genmOutKbn.Mi And g_nNykTenkiKbn <> 0 Then
                FuncRetc = Update_D71_NYUKN_HD_All(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If

                '赤黒伝票を発生する場合のみ。
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    FuncRetc = Update_DR71_NYUKN_HD_LOG_All(frmCom, PO_ErrMsg)
                    If FuncRetc <> 0 Then
                        GoTo Err_Exit
                    End If
                End If
            End If

            '買掛金仕訳データに仕訳フラグを更新
            If g_nOutKbn = genmOutKbn.Mi And g_nSirTenkiKbn <> 0 Then
                ' Each section finishes all of its flag updates before the next section starts. A
                ' failure in purchases therefore also undoes the sales and receipt flags through
                ' the rollback in Finally.
                FuncRetc = Update_D31_SIR_HD_All(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If

                '赤黒伝票を発生する場合のみ。
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    FuncRetc = Update_DR31_SIR_HD_LOG_All(frmCom, PO_ErrMsg)
                    If FuncRetc <> 0 Then
                        GoTo Err_Exit
                    End If

                    FuncRetc = Update_D31_SIR_HD_All_Off(frmCom, PO_ErrMsg)
                    If FuncRetc <> 0 Then
                        GoTo Err_Exit
                    End If

                End If
            End If

            '支払仕訳データに仕訳フラグを更新
            If g_nOutKbn = genmOutKbn.Mi And g_nShaTenkiKbn <> 0 Then
                ' Payments follow the receipt pattern: the main flag update, then only the log
                ' update when red/black transfer is Ari, with no _Off step.
                FuncRetc = Update_D81_SHA_HD_All(frmCom, PO_ErrMsg)
                If FuncRetc <> 0 Then
                    GoTo Err_Exit
                End If

                '赤黒伝票を発生する場合のみ。
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    FuncRetc = Update_DR81_SHA_HD_LOG_All(frmCom, PO_ErrMsg)
                    If FuncRetc <> 0 Then
                        GoTo Err_Exit
                    End If
                End If
            End If


            '更新情報
            FuncRetc = Insert_C33_KOUSIN(frmCom, PI_SyoriTime, PO_ErrMsg)
            ' Unlike the flag updates, this insert has no Mi check, so it runs in every output
            ' mode. It receives the same PI_SyoriTime string as MakeSiwakeTxt.
            If FuncRetc <> 0 Then
                GoTo Err_Exit
            End If


            'テキストファイル作成
            FuncRetc = MakeSiwakeTxt(frmCom, PI_SyoriTime, g_bNeedTxtHeader, PO_ErrMsg)
            If FuncRetc <> 0 Then
                ' This is the last step that can return -100. Commit comes next and has no mapping
                ' of its own.
                If FuncRetc = -100 Then
                    SiwakeProc = -100
                End If
                GoTo Err_Exit
            End If


            ' bInTrans is cleared only after Commit returns. If Commit throws, Finally still calls
            ' RollBack.
            gcnnMain.Commit()
            bInTrans = False

            ' 0 is set only here, after Commit, so every earlier exit keeps -255, -100 or 15.
            SiwakeProc = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names SiwakeProc,
            ' not the method that threw. An exception leaves the return value at -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Example of the layout: the exception text, an empty line, the module's type name,
            ' then a new line and the method name SiwakeProc.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If bInTrans = True Then
                ' This runs on every exit that has not committed, including the return of 15. The
                ' work-table deletes and the builds of that run are undone as well.
                gcnnMain.RollBack()
                bInTrans = False
            End If

            ' An error while closing the progress window is swallowed so it cannot replace the
            ' result or message already set.
            Try
                If Not frmCom Is Nothing Then
                    ' Closing happens after the rollback, so the progress window stays open until
                    ' the database work is settled.
                    frmCom.Close()
                    frmCom = Nothing
                End If

            Catch ex As Exception
            End Try

        End Try

' Every GoTo lands here after Finally has run, and no code follows the label. The function returns
' whatever value SiwakeProc last held.
Err_Exit:

    End Function

    ''' <summary>
    ''' Empties the four work tables inside the caller's transaction, in the order sales, receipts,
    ''' purchases, payments. It stops at the first failure, and tables already emptied stay empty
    ''' until the caller rolls back. Returns 0 on success, otherwise -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function Delete_WF23_SIWAKE_XXX_All(ByRef PO_ErrMsg As String) As Integer
        Delete_WF23_SIWAKE_XXX_All = -255

        ' Holds the RunSql result for the current table only; each DELETE overwrites it before it
        ' is tested.
        Dim GcomDb As Com01Def.Com01Err
        Dim sSql As String
        Dim lngRecCnt As Integer

        Try
            PO_ErrMsg = ""
            sSql = ""

            '売上
            sSql = sSql & "DELETE FROM WF23_SIWAKE_URI "

            GcomDb = gcnnMain.RunSql(sSql, lngRecCnt)
            ' Example: if RunSql reports a lock on WF23_SIWAKE_URI, the method returns -255 with
            ' the lock message, and the receipt, purchase and payment tables are not touched.
            Select Case GcomDb
                ' LockErr is listed before the generic non-zero case because Select Case takes the
                ' first match; swapping them would hide the lock message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + _
                                "(奉行仕訳ワーク(売上))"
                    GoTo Err_Exit
                ' This case catches every error code other than LockErr. A result of 0 matches
                ' neither case and falls through to the next table.
                Case Is <> 0
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の更新に失敗しました。"
                    GoTo Err_Exit
            End Select

            '入金
            sSql = ""
            ' sSql was cleared on the line above. Without that reset, the concatenation would
            ' append this statement to the previous DELETE and send both in one string.
            sSql = sSql & "DELETE FROM WF23_SIWAKE_NYK "

            GcomDb = gcnnMain.RunSql(sSql, lngRecCnt)
            Select Case GcomDb
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + _
                                "(奉行仕訳ワーク(入金))"
                    GoTo Err_Exit
                Case Is <> 0
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の更新に失敗しました。"
                    GoTo Err_Exit
            End Select

            '仕入
            sSql = ""
            ' Same pattern as the other tables: a lock or other error stops here, and the sales
            ' and receipt tables emptied above stay empty until the caller rolls back.
            sSql = sSql & "DELETE FROM WF23_SIWAKE_SIR "

            GcomDb = gcnnMain.RunSql(sSql, lngRecCnt)
            Select Case GcomDb
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + _
                                "(奉行仕訳ワーク(仕入))"
                    GoTo Err_Exit
                Case Is <> 0
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の更新に失敗しました。"
                    GoTo Err_Exit
            End Select

            '支払
            sSql = ""
            sSql = sSql & "DELETE FROM WF23_SIWAKE_SHA "

            GcomDb = gcnnMain.RunSql(sSql, lngRecCnt)
            Select Case GcomDb
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" + vbCrLf + _
                                "(奉行仕訳ワーク(支払))"
                    GoTo Err_Exit
                Case Is <> 0
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の更新に失敗しました。"
                    GoTo Err_Exit
            End Select


            ' Reached only when all four DELETEs returned 0; any earlier jump or exception leaves
            ' -255.
            Delete_WF23_SIWAKE_XXX_All = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names Delete_WF23_SIWAKE_XXX_All rather than
            ' where the exception arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

' Both GoTo targets and the normal path end here, returning 0 or -255 as last set.
Err_Exit:

    End Function

End Module
