' Prepares imported purchase slips for saving and then writes them. UpdateSirStruct rebuilds the
' shared SlipImportHelpers.g_TotalByZeirit list from a slip's body lines and has slip tax
' auto-calculated. It spreads the rounding amounts back onto body lines, appends tax-total lines,
' checks the close date and sets the payment-schedule fields. AddToSeiqSimChkLst keeps
' per-supplier, per-date results of CheckSeiqSimeZumi in m_SeiqSimChk and logs rows on closed
' dates into m_ImpErrLst. InsertSirDataFromList then writes each slip in _purchaseHeaderList
' through g_clsSir, using one server timestamp for the run.
Option Strict Off
Option Explicit On

Partial Module ImportDataMapper

    '*********************************************************************************
    '処理概要:   単一仕入データのフィールドに値を設定する
    '         :
    '
    'パラメータ:
    '返り値:     0=正常、=0以外 エラー
    '           PO_ErrMsg = エラーメッセージ
    '
    '*********************************************************************************
    Private Function UpdateSirStruct( _
        ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd, _
        ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, ByVal PI_MaxBodySeq As Integer, _
        ByRef PO_ErrMsg As String) As Integer

        ' Works on PO_HdStruct in place, in this order: tax totals, auto-calculation, rounding
        ' spread, appended tax lines, close-date check, payment-schedule fields. PI_MaxBodySeq is
        ' the MEI_SEQ given to the first appended tax line. The result is set to 0 only at the
        ' very end.
        UpdateSirStruct = -255    'Return値の初期値をセット

        Dim e As Integer = 0
        Dim tBdStruct As New CLS_D31_Sir.gtypSirBd
        ' Set only when AutoCalcDenpyoZei_Sir ran; only then are the rounding amounts in
        ' g_TotalByZeirit spread onto body lines.
        Dim BeanProcFl As Boolean = False                                                        'True = アコーディオン計算を行った
        Dim Kaz_CD As String = ""
        Dim TourokubiYms As String = ""
        ' KasiErr and GenErr are reset for each rate entry and mark that the Kake or Syokeihi
        ' rounding has already been placed, so it is added to one line only.
        Dim KasiErr As Boolean = False                                                          '掛のエラーフラグ
        Dim GenErr As Boolean = False                                                           '現のエラーフラグ
        ' Starts at FK01.gunyTAX_LAST_LINE_NO and goes up by one for each appended tax line.
        Dim MeiLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO                               '消費税行の行No

        Try
            PO_ErrMsg = ""

            '消費税明細に書き込むためのデータリストを作成する
            SlipImportHelpers.g_TotalByZeirit = New List(Of SlipImportHelpers.typTotalByZeirit)

            '伝票ごとの合計金額を現金／掛けに分けて計算
            For i As Integer = 0 To PO_HdStruct.Bd.Count - 1

                ' g_TotalByZeirit is a shared field, so it is recreated above for every slip. Each
                ' line's category, rate, amounts and slip kind code go to AddToTotalByZeirit, and
                ' later steps look its entries up by KAZEI_CD and ZEIRIT. The first nonzero result
                ' leaves with -255.
                tBdStruct = PO_HdStruct.Bd(i)
                e = SlipImportHelpers.AddToTotalByZeirit(tBdStruct.KAZEI_CD, "", tBdStruct.ZEIRIT, _
                                    tBdStruct.KIN, tBdStruct.ZEIOFF, tBdStruct.ZEI, True, tBdStruct.DENKU_CD, PO_ErrMsg)
                If e <> 0 Then
                    Exit Function
                End If
            Next

            '伝票の消費税の処理区分が自動計算の場合
            Select Case PO_HdStruct.TAX_PROC_FL
                ' Both branches make the same call with the slip's flags. Any other TAX_PROC_FL
                ' leaves BeanProcFl False, so no rounding is spread and no tax line is added.
                Case FKDef.genmTaxProcFl.DenUti                                                  '伝票内で消費税計算
                    '自動計算
                    e = SlipImportHelpers.AutoCalcDenpyoZei_Sir(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, _
                                          PO_HdStruct.GENKAKE_FL, PO_ErrMsg, False)
                    If e <> 0 Then
                        Exit Function
                    End If
                    BeanProcFl = True

                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto           '伝票の外で消費税計算(請求・帳合い共) 
                    '自動計算
                    e = SlipImportHelpers.AutoCalcDenpyoZei_Sir(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, _
                                          PO_HdStruct.GENKAKE_FL, PO_ErrMsg, False)
                    If e <> 0 Then
                        Exit Function
                    End If
                    BeanProcFl = True
            End Select

            If BeanProcFl = True Then
                'アコーディオン計算を行った
                For ZeiritIdx As Integer = 0 To SlipImportHelpers.g_TotalByZeirit.Count - 1
                    GenErr = False
                    KasiErr = False
                    ' Zero-rate entries are skipped here and again in the tax-line loop below.
                    If SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).ZEIRIT <> 0 Then          '消費税0%以外
                        For Meisaiidx As Integer = 0 To PO_HdStruct.Bd.Count - 1
                            tBdStruct = PO_HdStruct.Bd(Meisaiidx)
                            ' Only body lines whose category and rate both equal the entry's take
                            ' part.
                            If tBdStruct.KAZEI_CD = SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).KAZEI_CD _
                            AndAlso tBdStruct.ZEIRIT = SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).ZEIRIT Then
                                If (PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti) Then
                                    If (PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake) Then
                                        ' On a Kake slip with tax inside the slip, "114" lines
                                        ' take the Syokeihi rounding and put their tax in
                                        ' MIHA_IKKATUZEI. Other matching lines take the Kake
                                        ' rounding and put it in KAIK_IKKATUZEI. Moving the amount
                                        ' from ZEIOFF to ZEI keeps their sum: 1000 and 80 with
                                        ' rounding 1 become 999 and 81, still 1080.
                                        If tBdStruct.DENKU_CD.Trim() = "114" Then                           '消費税は消費税計の行にセットする
                                            ' Only the first matching "114" line gets the
                                            ' rounding; later ones only copy ZEI into the split
                                            ' fields.
                                            If GenErr = False Then
                                                tBdStruct.ZEIOFF -= SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).Syokeihi_HasuuZei
                                                tBdStruct.ZEI += SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).Syokeihi_HasuuZei
                                                tBdStruct.IKKATUZEI = tBdStruct.ZEI
                                                tBdStruct.KAIK_IKKATUZEI = 0
                                                tBdStruct.MIHA_IKKATUZEI = tBdStruct.IKKATUZEI
                                                GenErr = True
                                            Else
                                                tBdStruct.IKKATUZEI = tBdStruct.ZEI
                                                tBdStruct.KAIK_IKKATUZEI = 0
                                                tBdStruct.MIHA_IKKATUZEI = tBdStruct.ZEI
                                            End If
                                        Else
                                            If KasiErr = False Then
                                                tBdStruct.ZEIOFF -= SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).Kake_HasuuZei
                                                tBdStruct.ZEI += SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).Kake_HasuuZei
                                                tBdStruct.IKKATUZEI = tBdStruct.ZEI
                                                tBdStruct.MIHA_IKKATUZEI = 0
                                                tBdStruct.KAIK_IKKATUZEI = tBdStruct.IKKATUZEI
                                                KasiErr = True
                                            Else
                                                tBdStruct.IKKATUZEI = tBdStruct.ZEI
                                                tBdStruct.MIHA_IKKATUZEI = 0
                                                tBdStruct.KAIK_IKKATUZEI = tBdStruct.ZEI
                                            End If
                                        End If
                                    Else
                                        ' Non-Kake slip with tax inside the slip: the first
                                        ' matching line absorbs HasuuZei, and every matching line
                                        ' gets the entry's IKKATUZEI.
                                        If GenErr = False Then
                                            tBdStruct.ZEIOFF -= SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).HasuuZei
                                            tBdStruct.ZEI += SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).HasuuZei
                                            GenErr = True
                                        End If
                                        tBdStruct.IKKATUZEI = SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).IKKATUZEI
                                    End If
                                Else
                                    ' For tax outside the slip only ZEI is raised; ZEIOFF stays as
                                    ' imported.
                                    If (PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake) Then
                                        If tBdStruct.DENKU_CD.Trim() = "114" Then     '消費税は消費税計の行にセットする
                                            If GenErr = False Then
                                                tBdStruct.ZEI += SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).Syokeihi_HasuuZei
                                                GenErr = True
                                            End If
                                        Else
                                            If KasiErr = False Then
                                                tBdStruct.ZEI += SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).Kake_HasuuZei
                                                KasiErr = True
                                            End If
                                        End If
                                    Else ''現金
                                        ' Setting both flags makes the early exit below fire right
                                        ' after this first matching line.
                                        tBdStruct.ZEI += SlipImportHelpers.g_TotalByZeirit(ZeiritIdx).HasuuZei
                                        GenErr = True
                                        KasiErr = True
                                    End If
                                End If
                                ' Without storing the modified copy back into Bd, the adjustments
                                ' would not reach the slip.
                                PO_HdStruct.Bd(Meisaiidx) = tBdStruct       '計算後の値で構造体を更新
                                ' Outside-slip methods stop scanning once both flags are set.
                                ' DenUti keeps scanning because every matching line still needs
                                ' its split fields filled. A Kake slip with only non-"114" lines
                                ' sets KasiErr alone, so its scan runs to the end without further
                                ' changes.
                                If PO_HdStruct.TAX_PROC_FL <> FKDef.genmTaxProcFl.DenUti Then
                                    If KasiErr = True Then
                                        If GenErr = True Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' Cash gives "975", Mae gives "985", and anything else, Kake included, gives "965".
            ' The payment-schedule totals below recognise only "965".
            Dim sDenkuCd_Zei As String
            '消費税計行に出力する伝票区分コード
            Select Case PO_HdStruct.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    sDenkuCd_Zei = "975"
                Case FKDef.genmGenKakeFl.Mae
                    sDenkuCd_Zei = "985"
                Case Else
                    sDenkuCd_Zei = "965"
            End Select

            ' Tax-total lines are appended only for the outside-slip methods; with DenUti the tax
            ' stays on the body lines.
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
            OrElse PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then     '消費税計の行を追加
                If SlipImportHelpers.g_TotalByZeirit.Count > 0 Then
                    ' A sorted copy by KAZEI_CD then ZEIRIT makes the appended tax lines come out
                    ' in the same order however the totals were built.
                    Dim syouhizeiArray As SlipImportHelpers.typTotalByZeirit() = _
                        SlipImportHelpers.g_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray
                    For TaxIdx As Integer = 0 To syouhizeiArray.Count - 1
                        If (syouhizeiArray(TaxIdx).ZEIRIT <> 0) Then            '消費税0%以外
                            ' tBdStruct still holds values from its earlier use, so it is cleared
                            ' before becoming a new tax line.
                            tBdStruct.Initialize()
                            ' With PI_MaxBodySeq 5 and two nonzero rates, the lines get MEI_SEQ 5
                            ' and 6 and LINE_NO gunyTAX_LAST_LINE_NO and the next number.
                            ' PI_MaxBodySeq is ByVal, so the caller's value is unchanged.
                            tBdStruct.MEI_SEQ = PI_MaxBodySeq
                            tBdStruct.LINE_NO = MeiLineNo
                            tBdStruct.DENKU_CD = sDenkuCd_Zei
                            tBdStruct.HIN_CD = FK01.gunyZEI_CD
                            tBdStruct.HIN_NM1 = "消費税"
                            tBdStruct.HIN_SYU_CD = SlipImportHelpers.g_sHinSyuCd_Zei
                            tBdStruct.KAZEI_CD = syouhizeiArray(TaxIdx).KAZEI_CD
                            tBdStruct.ZEIRIT = syouhizeiArray(TaxIdx).ZEIRIT
                            ' The entry's Kake share goes to KAIK_IKKATUZEI and its Syokeihi share
                            ' to MIHA_IKKATUZEI, the fields the "965" case below reads.
                            tBdStruct.IKKATUZEI = syouhizeiArray(TaxIdx).IKKATUZEI
                            tBdStruct.KAIK_IKKATUZEI = syouhizeiArray(TaxIdx).Kake_IKKATUZEI
                            tBdStruct.MIHA_IKKATUZEI = syouhizeiArray(TaxIdx).Syokeihi_IKKATUZEI
                            tBdStruct.INPMAN = FK01.gstrInpMan
                            tBdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
                            PO_HdStruct.Bd.Add(tBdStruct)
                            PI_MaxBodySeq += 1
                            MeiLineNo += 1
                        End If
                    Next
                End If
            End If

            '支払締日のチェック
            e = FK01.FK01_CheckSimeYmd(PO_HdStruct.SIME_YMD, _
                SlipImportHelpers.g_SimeYmdChkArgs, Kaz_CD, TourokubiYms, PO_ErrMsg)
            ' The close date is checked after the tax lines are added, and a nonzero result
            ' returns -255 with the check's message. Kaz_CD, passed into the check, is the code
            ' the GetOneKaisyu lookup below uses.
            If e <> 0 Then
                Exit Function               'ERR:
            End If

            ' Payment-schedule data is rebuilt only for Kake slips of a Tudo supplier with
            ' KEIJO_FL Sumi. Every other slip is set to DeleteOnly with a zero amount.
            If PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake _
            AndAlso PI_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo _
            AndAlso PO_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                '都度締・掛け・計上済みの場合、掛け・消費税を取得
                Dim GokeiKin As Decimal = 0            '合計金額
                Dim UtiA_Kaik_Ikkatuzei As Decimal = 0 '内訳A掛計の一括消
                Dim UtiB_Miha_Ikkatuzei As Decimal = 0 '内訳B掛計の消費税
                For i As Integer = 0 To PO_HdStruct.Bd.Count - 1
                    ' Example: a "110" line with ZEIOFF 1000 and IKKATUZEI 100 plus a "114" line
                    ' with 200 and 20 give GokeiKin 1320, part A 1100 and part B 220. A "965" tax
                    ' line adds its KAIK_IKKATUZEI and MIHA_IKKATUZEI shares to the parts instead.
                    GokeiKin += PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI
                    Select Case PO_HdStruct.Bd(i).DENKU_CD
                        Case "110", "111", "112", "113"
                            UtiA_Kaik_Ikkatuzei += PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI
                        Case "114"
                            UtiB_Miha_Ikkatuzei += PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI
                        Case "965"
                            UtiA_Kaik_Ikkatuzei += PO_HdStruct.Bd(i).KAIK_IKKATUZEI
                            UtiB_Miha_Ikkatuzei += PO_HdStruct.Bd(i).MIHA_IKKATUZEI
                    End Select
                Next
                PO_HdStruct.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                PO_HdStruct.GokeiKin_for_KesaiYoteiData = GokeiKin
                PO_HdStruct.UtiKaikKin_for_KesaiYoteiData = UtiA_Kaik_Ikkatuzei
                PO_HdStruct.UtiMihaKin_for_KesaiYoteiData = UtiB_Miha_Ikkatuzei
                ' The record is cleared before GetOneKaisyu so that a failed lookup leaves no
                ' earlier record behind.
                PO_HdStruct.KaisyuMstRec.Initialize()         'データがある場合、最後に見つかった回収マスタをセット
                e = SlipImportHelpers.g_clsKaisyu.GetOneKaisyu(Kaz_CD, PO_HdStruct.GokeiKin_for_KesaiYoteiData, _
                                             PO_HdStruct.KaisyuMstRec, PO_ErrMsg)
                ' 0 continues. 15 replaces the message with guidance naming Kaz_CD and the amount.
                ' Any other code keeps GetOneKaisyu's message, and every failure returns -255.
                If e = 0 Then
                    'OK
                ElseIf e = 15 Then
                    PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                        "都度締切の支払予定データを作成できません。" & vbCrLf & _
                        "（支払方法コード[" & Kaz_CD & "]　対象金額[" & _
                        PO_HdStruct.GokeiKin_for_KesaiYoteiData & "]）" & vbCrLf & _
                        vbCrLf & _
                        "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                        "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                        "範囲内になるデータが登録されているか確認して下さい。"
                    Exit Function               'ERR:
                Else
                    Exit Function               'ERR:
                End If
            Else
                PO_HdStruct.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
                PO_HdStruct.GokeiKin_for_KesaiYoteiData = 0
                PO_HdStruct.KaisyuMstRec.Initialize()
            End If

            UpdateSirStruct = 0                     'Return値=正常

        Catch Exc As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' function; the result stays -255.
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = Exc.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '*********************************************************************************
    '関数名: AddToSeiqSimChkLst()
    '引数：  PI_Sirsk = D31_Sirから取得した、締グループコード、取引先コード、取引先名称
    '        PI_SimeYmd = D31_Sirから取得した、支払締日（yyyymmddの書式）
    '        PI_RowIdxInTxtFile = テキストファイルのファイル中の行インデックス
    '        PO_ErrMsg = エラーメッセージ
    '機能：  請求締日のコレクションに、すべての締日を格納する
    '返り値： ０＝正常、非０＝異常
    '補足：  
    '*********************************************************************************
    Private Function AddToSeiqSimChkLst( _
            ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, ByVal PI_SimeYmd As String, _
            ByVal PI_RowIdxInTxtFile As Integer, _
            ByRef PO_ErrMsg As String) As Integer
        ' Runs CheckSeiqSimeZumi once per supplier code and close date, and keeps its result in
        ' m_SeiqSimChk for later rows. Each row whose pair is known to be closed is added to
        ' m_ImpErrLst and gets -255 with PO_ErrMsg left empty.
        AddToSeiqSimChkLst = -255

        Dim e As Integer

        Dim tSirsk As New typSirskSimeYmd
        Dim SirskIdx As Integer = -1
        Dim tSimeYmd As New typSimeYmd
        Dim SimeYmdIdx As Integer = -1
        Dim PanicMessage As String = ""

        Try
            PO_ErrMsg = ""

            With m_SeiqSimChk
                '請求先のインデックスを取得する
                For i As Integer = 0 To .SirskLst.Count - 1
                    ' Codes are compared trimmed, and a new supplier entry stores the trimmed code
                    ' and name.
                    If .SirskLst(i).SirskCd.Trim = PI_Sirsk.CD.Trim Then
                        SirskIdx = i
                        Exit For
                    End If
                Next

                If SirskIdx = -1 Then
                    tSirsk.Initialize()
                    tSirsk.SirskCd = PI_Sirsk.CD.Trim
                    tSirsk.SirskRm = PI_Sirsk.RM.Trim
                    .SirskLst.Add(tSirsk)
                    SirskIdx = .SirskLst.Count - 1
                End If
            End With

            With m_SeiqSimChk.SirskLst(SirskIdx)
                For i As Integer = 0 To .SimeYmdLst.Count - 1
                    ' The date is stored and compared in the same Com06_DDto99 and trimmed form,
                    ' so the same close date always finds the same entry.
                    If .SimeYmdLst(i).SIME_YMD.Trim = Com06.Com06_DDto99(PI_SimeYmd).Trim Then
                        SimeYmdIdx = i
                        Exit For
                    End If
                Next
            End With

            If SimeYmdIdx = -1 Then
                '前に同じ締日がない場合
                With m_SeiqSimChk.SirskLst(SirskIdx)
                    ' -100 stores the pair with the warning as its ErrMsg, and 0 or 100 store it
                    ' without one. Any other code returns -255 without storing, so a later row
                    ' with the same pair is checked again.
                    e = CheckSeiqSimeZumi(PI_Sirsk, PI_SimeYmd, PI_RowIdxInTxtFile, PanicMessage, PO_ErrMsg)
                    Select Case e
                        Case -100                               '支払締切済
                            '締日のエラーフラグに入力エラーを保持する()
                            tSimeYmd.Initialize()
                            tSimeYmd.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim
                            tSimeYmd.ErrMsg = PanicMessage
                            .SimeYmdLst.Add(tSimeYmd)
                            SimeYmdIdx = .SimeYmdLst.Count - 1
                            ' Jumps past the plain add so the pair is stored only once.
                            GoTo AddTo_Part_Out

                        Case 0
                        Case 100
                        Case Else
                            Exit Function          'いずれの場合もここには来ないはず
                    End Select

                    '締日を追加
                    tSimeYmd.Initialize()
                    tSimeYmd.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim
                    .SimeYmdLst.Add(tSimeYmd)
                    SimeYmdIdx = .SimeYmdLst.Count - 1

AddTo_Part_Out:
                End With
            End If

            '締日のエラーフラグを取得する
            With m_SeiqSimChk.SirskLst(SirskIdx).SimeYmdLst(SimeYmdIdx)
                ' This runs for new and cached pairs alike, so every row on a closed date is
                ' logged with its own row index. A nonzero result with an empty PO_ErrMsg
                ' therefore means a logged row, not a processing failure.
                If .ErrMsg <> "" Then
                    '入力エラーを検出済のとき
                    SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                    GoTo AddTo_Fin
                End If
            End With

            AddToSeiqSimChkLst = 0                      'Return値=正常

AddTo_Fin:

        Catch Exc As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = Exc.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetFrame(0).GetMethod.Name
            Exit Function
        End Try

    End Function

    '*********************************************************************************
    '関数名: CheckSeiqSimeZumi()
    '引数：  PI_Sirsk = D31_Sirから取得した、支払先コード、支払先名称
    '        PI_SimeYmd = D31_Sirから取得した、支払締日（yyyymmddの書式）
    '        PI_RowIdxInTxtFile = テキストファイルのファイル中の行インデックス
    '        PO_WrnMsg = 警告メッセージ
    '        PO_ErrMsg = エラーメッセージ
    '機能：  指定された締日による請求の締日締切済みチェックを行う
    '返り値： ０＝正常、非０＝異常
    '補足：  
    '*********************************************************************************
    Private Function CheckSeiqSimeZumi(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk, _
                                       ByVal PI_SimeYmd As String, _
                                       ByVal PI_RowIdxInTxtFile As Integer, _
                                       ByRef PO_WrnMsg As String, _
                                       ByRef PO_ErrMsg As String) As Integer
        ' The check applies only when FK01.gunySIHAKYOKA_KBN is 0 and the supplier has a last
        ' payment close date. A closed date gives -100 with the text in PO_WrnMsg, not PO_ErrMsg.
        ' -255 remains only when an exception occurs.
        CheckSeiqSimeZumi = -255

        Try
            PO_WrnMsg = ""
            PO_ErrMsg = ""

            If FK01.gunySIHAKYOKA_KBN = 0 Then       '買掛オプション
                If Trim(PI_Sirsk.SHA_SIM_YMD) <> "" Then        '最終支払締日あり
                    Dim tmpSirsk_Smdd_yymd As String
                    Dim tmpIsetteiYyyyymmdd As String
                    Dim tmpTorihiki_Smdd_yymdForDisplay As String
                    '支払締日の締切チェックを行う
                    tmpSirsk_Smdd_yymd = Com06.Com06_99toDD(PI_Sirsk.SHA_SIM_YMD)             '最終支払締日
                    ' Both dates go through Com06_99toDD, so they are compared in the same form.
                    tmpIsetteiYyyyymmdd = Com06.Com06_99toDD(PI_SimeYmd)
                    tmpTorihiki_Smdd_yymdForDisplay = _
                        Com06.ToYMDFormat(tmpIsetteiYyyyymmdd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                    ' This is a plain string comparison, which follows date order when both are
                    ' same-length year-month-day digit strings. Because the test is >=, a date
                    ' equal to the last closed date also counts as closed.
                    If tmpSirsk_Smdd_yymd >= tmpIsetteiYyyyymmdd Then       '最終支払締日と支払締日の大小を見る
                        PO_WrnMsg = "支払締日は" & tmpTorihiki_Smdd_yymdForDisplay & _
                            "となりますが、" & Com06.ToYMDFormat(tmpSirsk_Smdd_yymd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            "の支払締切済みのため、登録できません。"
                        CheckSeiqSimeZumi = -100        '　　　　　　　　以前＝締切済なので入力不可
                        Exit Function       'Return値=警告
                    End If
                End If
            End If

            CheckSeiqSimeZumi = 0           'Return値=正常

        Catch Exc As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = Exc.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '*********************************************************************************
    '処理概要:   メモリ上の仕入データをDBへ書き込む
    '         :
    '
    'パラメータ:
    '返り値:     0=正常、=0以外 エラー
    '           PO_ErrMsg = エラーメッセージ
    '*********************************************************************************
    Private Function InsertSirDataFromList(ByRef PI_frmSyori As FRM_COM09_001, _
            ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        'Return値の初期値をセット
        InsertSirDataFromList = -255

        Try
            ' Returns -100 or -150 unchanged from InsertOneDenpyo, 100 on cancel, 0 when every
            ' slip was written, and -255 on any other code. It stops at the first slip that is not
            ' written, and nothing here reverses slips already inserted.
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '今回の処理時刻として、サーバーの時刻を取得する
            Dim tmpRunDateTimeSec As String = FK01.gcnnMain.GetSvrTime(False)
            ' The server time is fetched once before the loop, so every slip in this run gets the
            ' same timestamp.
            Dim ret As Integer

            PI_frmSyori.ShowProgress(2, 0, _purchaseHeaderList.Count)

            For i As Integer = 0 To _purchaseHeaderList.Count - 1
                ret = SlipImportHelpers.g_clsSir.InsertOneDenpyo(_purchaseHeaderList.Item(i), tmpRunDateTimeSec, _
                    False, PO_ErrMsg, "", PO_SaiWrnMsg, True)
                Select Case ret
                    Case -100        '仮締上
                        InsertSirDataFromList = ret
                        Exit Function
                    Case -150        '締上済
                        InsertSirDataFromList = ret
                        Exit Function
                    Case 0
                        PI_frmSyori.ShowProgress(2, i + 1, _purchaseHeaderList.Count)
                        ' DoEvents lets the form repaint and handle a pending cancel click before
                        ' CancelClicked is read.
                        System.Windows.Forms.Application.DoEvents()

                        ' Cancel is checked only after a slip was written successfully, so the
                        ' slip just inserted stays written.
                        If PI_frmSyori.CancelClicked = True Then
                            InsertSirDataFromList = 100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If

                        ' WriteCnt counts slips written in this run.
                        m_SyoriCnt.WriteCnt += 1

                    Case Else
                        Exit Function
                End Select
            Next

            InsertSirDataFromList = 0                      'Return値=正常

        Catch Exc As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = Exc.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetFrame(0).GetMethod.Name
            Exit Function
        End Try

    End Function

    '*********************************************************************************
    '処理概要:   一括消費税を掛計分と諸経費分に振り分ける
    '
    'パラメータ: PI_HdStruct = 仕入伝票
    '           PI_Ikkatuzei = 一括消費税
    '           PO_KaikIkkatuzei = 掛計分の一括消費税
    '           PO_MihaIkkatuzei = 諸経費分の一括消費税
    '*********************************************************************************
    Private Sub Calc_Kaik_Miha_Ikkatuzei(ByRef PI_HdStruct As CLS_D31_Sir.gtypSirHd, _
            ByVal PI_Ikkatuzei As Decimal, ByRef PO_KaikIkkatuzei As Decimal, ByRef PO_MihaIkkatuzei As Decimal)

        ' Splits a slip-wide tax between the Kake share and the Syokeihi share by tallying
        ' "110"–"113" lines against "114" lines.
        Dim SyokeihiCnt As Integer = 0          '諸経費の明細数
        Dim SyokeihiZeioff As Decimal = 0       '諸経費の税抜金額
        Dim SyokeihiZei As Decimal = 0          '諸経費の消費税
        Dim KakeCnt As Integer = 0              '掛計の明細数
        Dim KakeZeiCnt As Integer = 0           '掛計の課税明細数
        Dim KakeZeioff As Decimal = 0           '掛計の税抜金額
        Dim KakeZei As Decimal = 0              '掛計の消費税

        For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
            Select Case PI_HdStruct.Bd(i).DENKU_CD
                Case "110", "111", "112", "113"
                    KakeCnt += 1
                    KakeZeioff += PI_HdStruct.Bd(i).ZEIOFF
                    KakeZei += PI_HdStruct.Bd(i).ZEI
                    If PI_HdStruct.Bd(i).ZEIRIT <> 0 Then
                        KakeZeiCnt += 1
                    End If
                Case "114"
                    SyokeihiCnt += 1
                    SyokeihiZeioff += PI_HdStruct.Bd(i).ZEIOFF
                    SyokeihiZei += PI_HdStruct.Bd(i).ZEI
            End Select
        Next

        ' Kake slip cases: with no "114" lines everything is the Kake share, and with no
        ' "110"–"113" lines everything is the Syokeihi share.
        If PI_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
            If SyokeihiCnt = 0 Then
                '諸経費の明細なし
                PO_KaikIkkatuzei = PI_Ikkatuzei
                PO_MihaIkkatuzei = 0
            ElseIf KakeCnt = 0 Then
                '掛計の明細なし
                PO_KaikIkkatuzei = 0
                PO_MihaIkkatuzei = PI_Ikkatuzei
            ElseIf KakeZeiCnt > 0 Then
                ' Some taxable Kake line: the Syokeihi share is the "114" lines' own tax and the
                ' Kake share is the rest, so 120 with Syokeihi tax 20 gives 100 and 20.
                PO_KaikIkkatuzei = PI_Ikkatuzei - SyokeihiZei
                PO_MihaIkkatuzei = SyokeihiZei
            Else
                ' Kake lines exist but are all zero-rate: the Kake share is their tax and the
                ' remainder goes to Syokeihi, so 20 with KakeZei 0 gives 0 and 20.
                PO_KaikIkkatuzei = KakeZei
                PO_MihaIkkatuzei = PI_Ikkatuzei - KakeZei
            End If
        Else
            ' A slip that is not Kake puts the whole tax in the Kake share.
            PO_KaikIkkatuzei = PI_Ikkatuzei
            PO_MihaIkkatuzei = 0
        End If
    End Sub

End Module
