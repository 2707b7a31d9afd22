' Validates rows of a sales import and turns the rows that pass into sales header and detail
' structures, grouped by IMP_KEY. ImportDataErrChk_Uri checks one DataRow against module settings
' and the global master lists. It appends messages to the error list it is given, raises the error
' flag, and writes derived values back into the row: lot serial, sell-by date, lot costs, a
' replaced tax code or a cleared warehouse code. MakeUriLst reads the UriImp table of m_ds_ImpUri
' sorted by IMP_KEY and builds one header per key with its detail lines, copying the raw text
' lines of failing keys into m_ImpDataErrLst and collecting the rest in m_UriHdLst. Both read
' master entries through the *LstIdx columns of the row and skip a lookup when the index is
' negative.
Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient

Partial Module MDL_C22_004_Uri

    '== クラスメンバ定義 ==

    ''' <summary>
    ''' インポートデータのエラーチェック処理とマスタ存在チェック
    ''' </summary>
    ''' <param name="PO_newRow">新規行</param>
    ''' <param name="PO_ImpErrLst">エラーリスト</param>
    ''' <param name="PI_Row">（処理対象行-1）の値</param>
    ''' <param name="PO_blnErrFlg">エラーあり、なしのフラグ</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns> 0:成功, -255:例外エラー</returns>
    Private Function ImportDataErrChk_Uri(
      ByRef PO_newRow As DataRow,
      ByRef PO_ImpErrLst As List(Of typImpErr),
      ByVal PI_Row As Integer,
      ByRef PO_blnErrFlg As Boolean,
      ByRef PO_ErrMsg As String) As Integer

        ' Stays C_RTN_FATAL unless the Try reaches its last line, so an Exit Try after a failed
        ' helper returns the fatal code. Plain validation failures never change the return value;
        ' they only set PO_blnErrFlg and add entries to PO_ImpErrLst.
        Dim intRtn As Integer = C_RTN_FATAL
        Dim sRtn As Integer = 0

        Try
            ' Every message is reported as row PI_Row + 1. When the numbering method is Nyuryoku,
            ' the slip number must be a selected import column and must also be non-blank in this
            ' row.
            If g_Saiban.SaibanHou_Uri = FKDef.genmSaibanHou.Nyuryoku Then
                If IsKoumokuSelected("DEN_NO") = False Then
                    ' 伝票Noが選択されていない場合
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に伝票Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    ' 伝票Noが選択されている場合
                    If PO_newRow("DEN_NO").ToString().Trim() = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、伝票Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '---------------------------------------------------------------------------------
            '締日
            If IsKoumokuSelected("SIME_YMD") = True Then
                ' Both dates are compared as strings, so the comparison follows date order only
                ' when both share one fixed-width digit format.
                If PO_newRow("SIME_YMD").ToString() < PO_newRow("DEN_YMD").ToString() Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日には売上日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If

                Dim pdtmTargetDay As String = PO_newRow("SIME_YMD").ToString()
                Dim pdtmSEIQ_SIME_YMD As String = ""
                Dim pdtmSHIME_SIME_YMD As String = ""
                ' The two output dates of FK01_CheckSimeYmd are not used here. A -100 result is
                ' reported with a fixed mismatch message, and any other non-normal result is
                ' reported with the text left in PO_ErrMsg.
                sRtn = FK01_CheckSimeYmd(pdtmTargetDay, g_SimeYmdChkArgs, pdtmSEIQ_SIME_YMD, pdtmSHIME_SIME_YMD, PO_ErrMsg)
                If sRtn <> C_RTN_NOMAL Then
                    If sRtn = -100 Then
                        ' 締日不一致
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が得意先マスタの登録と一致しません。")
                    Else
                        ' その他エラー。PO_ErrMsgにエラー内容が格納されていること。
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                        ' PO_ErrMsg is cleared after being copied into the list, so a message that
                        ' is only a row error does not reach the caller as a failure text.
                        PO_ErrMsg = ""
                    End If
                    PO_blnErrFlg = True
                End If
            End If

            ' Each listed GENKAKE_FL value accepts four codes from its own series plus 590 and
            ' 591. For example, Kake with DENKU_CD 520 falls to Case Else and is rejected. Any
            ' other GENKAKE_FL value skips this check.
            Select Case CType(PO_newRow("GENKAKE_FL"), FKDef.genmGenKakeFl)
                Case FKDef.genmGenKakeFl.Kake
                    Select Case PO_newRow("DENKU_CD").ToString()
                        Case "510", "512", "513", "511", "590", "591"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
                Case FKDef.genmGenKakeFl.Cash
                    Select Case PO_newRow("DENKU_CD").ToString()
                        Case "520", "522", "523", "521", "590", "591"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
                Case FKDef.genmGenKakeFl.Mae
                    Select Case PO_newRow("DENKU_CD").ToString()
                        Case "530", "532", "533", "531", "590", "591"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【前受】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select


            '---------------------------------------------------------------------------------
            '商品コード
            If PO_newRow("HIN_CD").ToString() = "" Then
                ' A blank product code is allowed only for DENKU_CD 590 and 591; the quantity and
                ' tax-code checks below use the same exemption.
                Select Case PO_newRow("DENKU_CD").ToString()
                    Case "590", "591"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '---------------------------------------------------------------------------------
            ' 諸経費かどうかチェック
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                ' HinLstIdx is a position in g_HinLst. A negative value skips every product-master
                ' check in this function, so such a row never raises the SYOKEIHI_FL, lot or
                ' warehouse errors.
                If g_HinLst(PO_newRow("HinLstIdx")).HinMst.SYOKEIHI_FL = 1 _
                    Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "諸経費の商品は指定できません。")
                    PO_blnErrFlg = True
                End If
            End If


            ' For lot-managed products the DENKU_CD picks the path. 511, 521 and 531 are always
            ' rejected. Other codes except 510, 520 and 530 are rejected only when a LOT_NO is
            ' given. The remaining cases go to the Else branch.
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                If g_HinLst(PO_newRow("HinLstIdx")).HinMst.LOT_FL = FKDef.genmLotFl.Lot Then
                    '---------------------------------------------------------------------------------
                    ' LOTNo
                    '---------------------------------------------------------------------------------
                    If PO_newRow("DENKU_CD").ToString().Trim = "511" OrElse PO_newRow("DENKU_CD").ToString().Trim = "521" OrElse PO_newRow("DENKU_CD").ToString().Trim = "531" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "インポートではロット商品の売上返品は登録できません")
                        PO_blnErrFlg = True

                    ElseIf PO_newRow("DENKU_CD").ToString().Trim <> "510" AndAlso PO_newRow("DENKU_CD").ToString().Trim <> "520" AndAlso PO_newRow("DENKU_CD").ToString().Trim <> "530" AndAlso PO_newRow("LOT_NO").ToString().Trim <> "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoの指定は伝区が売上のみ可能です。値引などでLOTNoを指定することはできません")
                        PO_blnErrFlg = True

                    Else
                        ' In the Else branch, 510, 520 and 530 must carry a LOT_NO. Any other code
                        ' reaching here has a blank LOT_NO and jumps to LOT_CHK_END without a
                        ' stock lookup.
                        If PO_newRow("DENKU_CD").ToString().Trim = "510" OrElse PO_newRow("DENKU_CD").ToString().Trim = "520" OrElse PO_newRow("DENKU_CD").ToString().Trim = "530" Then
                            If PO_newRow("LOT_NO").ToString().Trim = "" Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ロット商品は必ずLOTNoを指定してください")
                                PO_blnErrFlg = True
                                GoTo LOT_CHK_END
                            End If
                        Else
                            GoTo LOT_CHK_END
                        End If

                        ' Trimmed values are used, so fields holding only spaces count as missing.
                        Dim strDateTmp As String = PO_newRow("DEN_YMD").ToString().Trim
                        Dim strSoukoTmp As String = PO_newRow("SOUKO_CD").ToString().Trim
                        Dim strHinTmp As String = PO_newRow("HIN_CD").ToString().Trim
                        Dim strLotTmp As String = PO_newRow("LOT_NO").ToString().Trim

                        If strDateTmp = "" OrElse strSoukoTmp = "" OrElse strHinTmp = "" OrElse strLotTmp = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoを指定する場合は、伝票日付、倉庫ｺｰﾄﾞ、商品ｺｰﾄﾞを指定してください")
                            PO_blnErrFlg = True

                        Else
                            Dim intRenban As Integer = 0
                            Dim strSellByDate As String = ""
                            Dim decGenTankaSur As Decimal
                            Dim decGenTankaJur As Decimal

                            ' GetLotRenban is given the date, warehouse, product and lot number
                            ' and fills the serial, sell-by date and two cost values. A negative
                            ' result leaves the Try with the fatal return code.
                            sRtn = GetLotRenban(strDateTmp, strSoukoTmp, strHinTmp, strLotTmp, intRenban, strSellByDate, decGenTankaSur,
                                                decGenTankaJur, PO_ErrMsg)
                            If sRtn < 0 Then Exit Try

                            ' A serial of 0 means no usable stock as of the slip date. Otherwise
                            ' the serial, sell-by date and both cost values are stored in the row
                            ' for the later structure build.
                            If intRenban = 0 Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定されたLOTNoは " & Com06_DayFmt(strDateTmp) & " 時点で利用できる在庫がありません（ﾛｯﾄ連番単位の在庫）")
                                PO_blnErrFlg = True
                            Else
                                PO_newRow("LOT_RENBAN") = intRenban
                                PO_newRow("SELL_BY_YMD") = strSellByDate
                                PO_newRow("LOT_GENTANKA_SUR") = decGenTankaSur
                                PO_newRow("LOT_GENTANKA_JUR") = decGenTankaJur
                            End If
                        End If

                    End If
                End If
            End If
' Target of the GoTo statements above, so every lot path rejoins the remaining checks here.
LOT_CHK_END:

            '---------------------------------------------------------------------------------
            ' 数量
            If PO_newRow("SUR").ToString().Trim() = "" Then
                Select Case PO_newRow("DENKU_CD").ToString()
                    Case "590", "591"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If


            '---------------------------------------------------------------------------------
            ' 課税区分チェック
            If PO_newRow("KAZEI_CD").ToString().Trim() = "" Then
                Select Case PO_newRow("DENKU_CD").ToString()
                    Case "590", "591"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                ' KazeiLstIdx points into g_KazeiLst. When it is negative, the ZEIBUN, MinSEKOU
                ' and customer tax-processing steps are all skipped. ZEIBUN must equal 1 for the
                ' code to pass.
                If CInt(PO_newRow("KazeiLstIdx")) >= 0 Then
                    If g_KazeiLst(PO_newRow("KazeiLstIdx")).KazeiMst.ZEIBUN <> 1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「売上」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If

                    ' 施工日チェック
                    If PO_newRow("DEN_YMD").ToString().Trim() <> "" Then

                        ' MinSEKOU is compared with the trimmed slip date as strings, and a slip
                        ' date that sorts before it is rejected.
                        Dim strMinSekou As String
                        strMinSekou = g_KazeiLst(PO_newRow("KazeiLstIdx")).KazeiMst.MinSEKOU
                        If PO_newRow("DEN_YMD").ToString().Trim() < strMinSekou Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定した税区分の施工日(" & Com06_DayFmt(strMinSekou) & ")より売上日が前のため登録できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        ' With TAX_PROC_FL Nasi, KAZEI_CD is overwritten with gunyHIKZI_URI_CD
                        ' after the checks above, so those checks applied to the imported code.
                        ' KazeiLstIdx is left unchanged.
                        If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                            PO_newRow("KAZEI_CD") = gunyHIKZI_URI_CD
                        End If
                    End If

                End If
            End If

            '---------------------------------------------------------------------------------
            ' 倉庫コード
            ' 現金売上、掛売上、返品、前受、前受返品の場合、在庫管理要の商品なら倉庫コードを必須とする
            ' その他の場合、倉庫コードを無しにする
            Select Case PO_newRow("DENKU_CD").ToString()
                ' A warehouse is required only for these six codes, and only when the product
                ' master has ZAIKO_YOUHI Need. A negative HinLstIdx passes without one.
                Case "510", "511", "520", "521", "530", "531"
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                        If g_HinLst(PO_newRow("HinLstIdx")).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            If PO_newRow("SOUKO_CD").ToString() = "" Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                Case Else
                    ' Every other code has its warehouse cleared in the row, so a value from the
                    ' file is dropped rather than reported.
                    PO_newRow("SOUKO_CD") = ""
            End Select


            '---------------------------------------------------------------------------------
            ' 画面単価と画面金額
            If PO_newRow("TUKA_CD").ToString() <> "JPY" Then
                ' 外貨時、単価はあったら一応チェック
                If IsKoumokuSelected("GAI_TANKA") = True Then
                    ' 小数点以下のケタ数チェックをする
                    If CInt(PO_newRow("TukaLstIdx")) >= 0 Then
                        ' The decimal helpers receive the error list and PI_Row themselves. Any
                        ' non-normal result raises the flag, and only C_RTN_FATAL ends the Try
                        ' early.
                        sRtn = CheckDecimalPointValue_TukaTanka(PO_newRow("GAI_TANKA").ToString().Trim(), PO_newRow("TukaLstIdx"), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If sRtn <> C_RTN_NOMAL Then
                            PO_blnErrFlg = True
                            If sRtn = C_RTN_FATAL Then Exit Try
                        End If
                    End If
                End If

                ' For foreign currency, GAI_KIN must be a selected import column, while GAI_TANKA
                ' is checked only when selected. JPY rows skip both checks, and a negative
                ' TukaLstIdx skips the decimal checks.
                If IsKoumokuSelected("GAI_KIN") = False Then
                    ' インポート項目の選択になく外貨時金額がないならエラー
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨のデータをインポートする場合は外貨金額を指定してください。（日本円の金額はレートから自動算出されるため指定無効です）")
                    PO_blnErrFlg = True
                Else
                    ' 小数点以下のケタ数チェックをする
                    If CInt(PO_newRow("TukaLstIdx")) >= 0 Then
                        sRtn = CheckDecimalPointValue_TukaKin(PO_newRow("GAI_KIN").ToString().Trim(), PO_newRow("TukaLstIdx"), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If sRtn <> C_RTN_NOMAL Then
                            PO_blnErrFlg = True
                            If sRtn = C_RTN_FATAL Then Exit Try
                        End If
                    End If
                End If
            End If


            ' Reached when no early exit occurred, however many row errors were recorded.
            intRtn = C_RTN_NOMAL
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring
            ' type and name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

    Private Function MakeUriLst(ByRef PI_frmSyori As FRM_COM09_001,
                                 ByRef PO_sLineArray() As String,
                                 ByVal PI_IsIncludeHeader As Boolean,
                                 ByRef PO_ErrMsg As String
        ) As Integer

        Dim intRtn As Integer = C_RTN_FATAL
        Dim sRtn As Integer

        Dim wk_Uri As CLS_D11_Uri.gtypUriHd = Nothing
        Dim wk_UriBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim strImpKeyLast As String = ""        ' 前回のインポートキー
        Dim intBdCnt As Integer = 1             ' 明細カウンタ
        Dim tbl As New DataTable                ' 比較用　比較キーでソートしたテーブル
        Dim blnSeiqSimeErrFlg As Boolean = False        ' 請求締日エラー発生フラグ

        Try
            ' The header list starts empty on each call. m_SyoriCnt.ReadCnt is only incremented,
            ' never reset here.
            m_UriHdLst.Clear()
            PO_ErrMsg = ""

            'IMP_KEY順にソートした状態でインポートテーブルをシークする
            Const strSeikTableName As String = "UriImp"
            ' Sorting puts all rows of one key next to each other, which the change-of-key test in
            ' the main loop depends on.
            Dim rows As DataRow() = m_ds_ImpUri.Tables(strSeikTableName).Select(Nothing, "IMP_KEY ASC ")

            Dim str As String = ""
            ' Clone copies only the schema, so tbl starts empty and receives the sorted rows in
            ' order.
            tbl = m_ds_ImpUri.Tables(strSeikTableName).Clone()
            For Each row As DataRow In rows
                tbl.ImportRow(row)
                ' Counts distinct keys by comparing each key with the previous one. For sorted
                ' keys A, A, B, ReadCnt grows by 2.
                If str <> row("IMP_KEY").ToString() Then
                    m_SyoriCnt.ReadCnt += 1
                    str = row("IMP_KEY").ToString()
                End If
            Next

            '進捗データの抽出処理+++++++++++++++++++++++++++++
            PI_frmSyori.ShowProgress(1, 0, tbl.Rows.Count)

            ' ループ処理
            For irow As Integer = 0 To tbl.Rows.Count - 1

                '比較キーが前回と同じキーの場合は見出し情報構築済みのため、後続レコードをスキップする
                '---------------------------------------------------------------------------------
                If tbl.Rows(irow)("IMP_KEY").ToString() <> strImpKeyLast Then

                    '比較キーが前回と異なる場合
                    'インポートエラー情報に存在する場合はスキップする
                    '---------------------------------------------------------------------------------
                    For i As Integer = 0 To m_ImpDataErrLst_Den.Count - 1

                        ' A key listed in m_ImpDataErrLst_Den is not built. strImpKeyLast is not
                        ' updated on this path, so each following row of the same key also lands
                        ' here and adds its own text line.
                        If tbl.Rows(irow)("IMP_KEY").ToString() = m_ImpDataErrLst_Den(i).Imp_Key Then
                            ' The header text line is added once, as row 1, only when the file has
                            ' a header and the error list is still empty.
                            If PI_IsIncludeHeader = True AndAlso m_ImpDataErrLst.Count = 0 Then
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString())
                            End If
                            ' RowIdxInTxtFile is 1-based and PO_sLineArray is 0-based; for
                            ' example, RowIdxInTxtFile 4 reads PO_sLineArray(3).
                            AddToImpErrLst(m_ImpDataErrLst, CInt(tbl.Rows(irow)("RowIdxInTxtFile")), CStr(PO_sLineArray(CInt(tbl.Rows(irow)("RowIdxInTxtFile")) - 1).ToString()))
                            GoTo CONTINUE_DO
                        End If

                    Next

                    '売上情報構築
                    '---------------------------------------------------------------------------------
                    blnSeiqSimeErrFlg = False

                    ' Runs before the header build and only for a known customer.
                    If CInt(tbl.Rows(irow)("TokskLstIdx")) >= 0 Then
                        SetSeiqSimeYmd(g_TokskLst(tbl.Rows(irow)("TokskLstIdx")).TokskMst)
                    End If

                    ' 売上ヘッダ情報設定（構造体に明細も入る）
                    sRtn = SetUriStructForAdd(tbl.Rows(irow), wk_Uri, PO_ErrMsg)
                    ' A failing header build ends the whole run with the fatal code, unlike the
                    ' per-key failures below, which only drop the key.
                    If sRtn <> C_RTN_NOMAL Then
                        Exit Try
                    End If

                    '------------------------------------------------------------
                    ' 請求締日のデータをListに追加。後処理に使用する。
                    ' TokskLstIdx: 0未満ならマスタに無い得意先
                    If wk_Uri.SIME_YMD.Trim() <> "" AndAlso CInt(tbl.Rows(irow)("TokskLstIdx")) >= 0 Then
                        ' A failure to register the closing date does not stop the run; it marks
                        ' the whole key as failed through blnSeiqSimeErrFlg.
                        sRtn = AddToSeiqSimChkLst(g_TokskLst(tbl.Rows(irow)("TokskLstIdx")).TokskMst, wk_Uri.SIME_YMD, tbl.Rows(irow)("RowIdxInTxtFile"), PO_ErrMsg)
                        If sRtn <> C_RTN_NOMAL Then
                            blnSeiqSimeErrFlg = True
                        End If
                    End If

                    'インポートエラー情報のキー存在チェック
                    '---------------------------------------------------------------------------------
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then

                        'インポートファイルの比較キーごとにループ（見出し数分ループする）
                        '---------------------------------------------------------------------------------
                        strImpKeyLast = tbl.Rows(irow)("IMP_KEY").ToString()
                        ' Reached only when no data errors exist yet or TorikomiErrType is not
                        ' AllErr. Otherwise strImpKeyLast stays unchanged and nothing is added to
                        ' m_UriHdLst.
                        intBdCnt = 1
                        ' Single quotes in the key are doubled so the filter expression stays a
                        ' valid string literal. The selected rows become the detail lines of this
                        ' header.
                        Dim rowss As DataRow() = tbl.Select("IMP_KEY = '" & strImpKeyLast.Replace("'", "''") & "'", "")
                        For rowid As Integer = 0 To rowss.Length - 1

                            ' 明細情報構築
                            '---------------------------------------------------------------------------------
                            Select Case rowss(rowid)("DENKU_CD").ToString().Trim()
                                ' Every builder gets the same header, detail variable and running
                                ' number intBdCnt.
                                Case "590", "591"
                                    ' 摘要
                                    sRtn = SetUriBdStructForAdd_Tekiyou(rowss(rowid), wk_Uri, wk_UriBd, intBdCnt, PO_ErrMsg)
                                Case "512", "522", "532"
                                    ' 値引（諸経費無し）
                                    sRtn = SetUriBdStructForAdd_Nebiki(rowss(rowid), wk_Uri, wk_UriBd, intBdCnt, PO_ErrMsg)
                                Case "513", "533"
                                    ' 値引（諸経費有り）
                                    sRtn = SetUriBdStructForAdd_Keihi(rowss(rowid), wk_Uri, wk_UriBd, intBdCnt, PO_ErrMsg)
                                Case Else
                                    sRtn = SetUriBdStructForAdd(rowss(rowid), wk_Uri, wk_UriBd, intBdCnt, PO_ErrMsg)
                            End Select

                            ' Only -50 lets the loop go on with the key marked failed. Any other
                            ' non-normal result aborts with the fatal code.
                            If sRtn = -50 Then
                                ' エラーはあるがエラーリストへの登録等はSetUriBdStructForAddの中で行われている場合
                                blnSeiqSimeErrFlg = True
                            ElseIf sRtn = C_RTN_NOMAL Then
                            Else
                                Exit Try
                            End If

                            ' The detail is appended even after -50, because a failed key is
                            ' discarded as a whole later.
                            wk_Uri.Bd.Add(wk_UriBd)

                            ' After the loop, intBdCnt is one past the last detail number; with
                            ' three rows it is 4 when passed to UpdateUriStruct.
                            intBdCnt += 1
                        Next


                        '得意先内部コードを元に各種情報を取得
                        '---------------------------------------------------------------------------------
                        If blnSeiqSimeErrFlg = False AndAlso CInt(tbl.Rows(irow)("TokskLstIdx")) >= 0 Then

                            ' Customer-based values are filled only for keys with no failure so
                            ' far and a known customer.
                            sRtn = UpdateUriStruct(wk_Uri, g_TokskLst(tbl.Rows(irow)("TokskLstIdx")).TokskMst, intBdCnt, PO_ErrMsg)

                            If sRtn <> C_RTN_NOMAL Then
                                ' Result 15 is a row error. PO_ErrMsg goes to m_ImpErrLst rather
                                ' than m_ImpDataErrLst, and the key is marked failed. Any other
                                ' failure aborts.
                                If sRtn = 15 Then
                                    AddToImpErrLst(m_ImpErrLst, tbl.Rows(irow)("RowIdxInTxtFile"), PO_ErrMsg)
                                    blnSeiqSimeErrFlg = True
                                Else
                                    Exit Try
                                End If
                            End If
                        End If

                        ' For a failed key, every row of that key in tbl is written to
                        ' m_ImpDataErrLst with its raw text line. The jump then skips adding the
                        ' header.
                        If blnSeiqSimeErrFlg = True Then
                            ' エラー発生時、同じインポートキーの行をエラーとする。
                            For i As Integer = 0 To tbl.Rows.Count - 1
                                If tbl.Rows(i)("IMP_KEY").ToString() = strImpKeyLast Then
                                    If PI_IsIncludeHeader = True AndAlso m_ImpDataErrLst.Count = 0 Then
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString())
                                    End If
                                    AddToImpErrLst(m_ImpDataErrLst, CInt(tbl.Rows(i)("RowIdxInTxtFile")), CStr(PO_sLineArray(CInt(tbl.Rows(i)("RowIdxInTxtFile")) - 1).ToString()))
                                End If
                            Next
                            GoTo CONTINUE_DO
                            If m_ImpDataErrLst.Count <> 0 AndAlso m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                ' インポートエラーがあり、取込優先パラメタが「エラーがあってもすべて取込む」でない場合、見出し情報を追加しない。
                                GoTo CONTINUE_DO
                            End If
                        End If

                        '見出し情報追加
                        m_UriHdLst.Add(wk_Uri)
                    End If
                End If

' Every row, built or skipped, passes here, so progress advances once per row of tbl.
CONTINUE_DO:
                '進捗データの抽出処理+++++++++++++++++++++++++++++
                PI_frmSyori.ShowProgress(1, irow + 1, tbl.Rows.Count)
                ' DoEvents lets the progress form repaint and register the cancel button while the
                ' loop runs.
                Application.DoEvents()

                ' Cancelling stops at the current row, and headers already added stay in
                ' m_UriHdLst; the caller gets 100 and the cancel message.
                If PI_frmSyori.CancelClicked Then
                    intRtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            ' Reached only after every row was processed without an abort or cancel.
            intRtn = C_RTN_NOMAL

        Catch ex As Exception
            ' Builds the same message format as the row check: the exception text, then this
            ' method's declaring type and name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

End Module
