' Checks imported order rows and builds order slips from them. ImportDataErrChk_Jyu validates one
' detail row against the product, tax, customer and currency lists. It appends each problem to an
' error list and raises a flag. It also writes derived values back into the row: lot sequence,
' sell-by date and lot costs, an overridden tax code, or a cleared warehouse. MakeJyuLst sorts the
' rows of the JyuImp table by IMP_KEY, so each key forms one slip. It sends slips already in
' m_ImpDataErrLst_Den to m_ImpDataErrLst and fills _orderHeaders with the rest, dispatching each
' body row by DENKU_CD. Both functions return C_ERROR unless they reach their last statement.
Option Explicit On

Partial Module OrderImportModule

    'エラーの伝票一覧（データエラーだけでなく、すでに取り込み済みのものも含む）
    '指数付データエラー情報
    '取り込み対象の受注伝票一覧

    '取り込みデータテーブル

    ''' <summary>
    ''' 入力チェック（明細 入力）
    ''' </summary>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row">エクセルのIndex(0オリジン)(エラー行の格納用)</param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:OK/-255:Error</returns>
    Private Function ImportDataErrChk_Jyu(ByRef PO_newRow As DataRow,
                                      ByRef PO_ImpErrLst As List(Of typImpErr),
                                      ByVal PI_Row As Integer,
                                      ByRef PO_blnErrFlg As Boolean,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim l_MinSEKOU As String
        Dim l_Zaiko As Decimal
        Dim l_FIFOZaiko As Decimal
        Dim strTBD_YMD As String
        Dim strSOUKO_CD As String
        Dim strHIN_CD As String
        Dim strLOT_NO As String
        ' The result starts as C_ERROR, so an Exit Try or a caught exception returns an error
        ' without further assignments.
        ImportDataErrChk_Jyu = C_ERROR
        Dim intRtn As Integer = C_NORMAL
        Try
            '--------------------------------------------------------------
            '伝票保存するデータが指定されているかチェック
            '--------------------------------------------------------------
            If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                '入力の場合、伝票番号は必須
                If IsKoumokuSelected("JYU_NO") = False Then
                    ' PI_Row is the zero-based Excel index, so the +1 gives the row number
                    ' reported to the user: index 0 is reported as row 1.
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に受注Noを指定してください。")
                    PO_blnErrFlg = True
                ElseIf PO_newRow.Item("JYU_NO").ToString.Trim = "" Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、受注Noを指定してください。")
                    PO_blnErrFlg = True
                End If
            End If

            '納期が入ってない場合はエラー
            If PO_newRow.Item("NOUKI_YMD").ToString = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期が指定されていません。")
                PO_blnErrFlg = True
            ElseIf PO_newRow.Item("NOUKI_YMD").ToString < PO_newRow.Item("DEN_YMD").ToString Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期には受注日以降の日付を入力して下さい。")
                PO_blnErrFlg = True
            End If

            ' Each cash/credit flag allows its own three DENKU_CD codes plus 490 and 491. A flag
            ' value outside the three cases below skips the code check entirely.
            Select Case CType(PO_newRow.Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
                Case FKDef.genmGenKakeFl.Kake
                    Select Case PO_newRow.Item("DENKU_CD").ToString
                        Case "410", "412", "413", "490", "491"
                            '処理なし
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Cash
                    Select Case PO_newRow.Item("DENKU_CD").ToString
                        Case "420", "422", "423", "490", "491"
                            '処理なし
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Mae
                    Select Case PO_newRow.Item("DENKU_CD").ToString
                        Case "430", "432", "433", "490", "491"
                            '処理なし
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【前受】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            ' A blank product code is accepted only for codes 490 and 491.
            If PO_newRow.Item("HIN_CD").ToString = "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString
                    Case "490", "491"
                        '処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '諸経費チェック
            If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                If g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "諸経費の商品は指定できません。")
                    PO_blnErrFlg = True
                End If
            End If

            'LOT管理商品で、LOTが指定されているかチェック
            If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                If g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.LOT_FL = FKDef.genmLotFl.Lot Then '商品マスタがLOT管理する商品の場合
                    ' For a lot-managed product, any non-blank LOT_NO with a code other than 410,
                    ' 420 or 430 is an error. A blank LOT_NO passes both branches silently.
                    If PO_newRow.Item("DENKU_CD").ToString.Trim <> "410" AndAlso PO_newRow.Item("DENKU_CD").ToString.Trim <> "420" AndAlso PO_newRow.Item("DENKU_CD").ToString.Trim <> "430" AndAlso PO_newRow.Item("LOT_NO").ToString.Trim <> "" Then
                        'LOTNoの指定は伝区410,420,430のみ可能
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoの指定は伝区が受注のみ可能です。値引などでLOTNoを指定することはできません")
                        PO_blnErrFlg = True
                    ElseIf PO_newRow.Item("LOT_NO").ToString.Trim <> "" Then        'LOTNoが指定されている場合は、LOT連番を求める
                        strTBD_YMD = PO_newRow.Item("DEN_YMD").ToString.Trim
                        strSOUKO_CD = PO_newRow.Item("SOUKO_CD").ToString.Trim
                        strHIN_CD = PO_newRow.Item("HIN_CD").ToString.Trim
                        strLOT_NO = PO_newRow.Item("LOT_NO").ToString.Trim

                        If strTBD_YMD = "" OrElse strSOUKO_CD = "" OrElse strHIN_CD = "" OrElse strLOT_NO = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoを指定する場合は、伝票日付、倉庫ｺｰﾄﾞ、商品ｺｰﾄﾞを指定してください")
                            PO_blnErrFlg = True
                        Else
                            'LOT連番を求める
                            Dim intLOT_RENBAN As Integer = 0
                            Dim strSELL_BY_YMD As String = ""
                            ' A negative return aborts all remaining checks with C_ERROR, and the
                            ' message from GetLotRenban is left in PO_ErrMsg. Data problems, by
                            ' contrast, only set PO_blnErrFlg.
                            intRtn = GetLotRenban(strTBD_YMD, strSOUKO_CD, strHIN_CD, strLOT_NO, intLOT_RENBAN, strSELL_BY_YMD,
                                                  l_FIFOZaiko, l_Zaiko, PO_ErrMsg)
                            If intRtn < 0 Then
                                Return C_ERROR
                            End If

                            ' A lot sequence of zero is treated as no usable stock on the slip
                            ' date. In that case none of the lot fields in the row are written.
                            If intLOT_RENBAN = 0 Then
                                'LOT在庫がない場合もエラー
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定されたLOTNoは " & Com06.Com06_DayFmt(strTBD_YMD) &
                                               " 時点で利用できる在庫がありません（ﾛｯﾄ連番単位の在庫）")

                                PO_blnErrFlg = True
                            Else
                                PO_newRow.Item("LOT_RENBAN") = intLOT_RENBAN
                                PO_newRow.Item("SELL_BY_YMD") = strSELL_BY_YMD
                                'LOT原単価を取得する
                                PO_newRow.Item("LOT_GENTANKA_SUR") = l_FIFOZaiko
                                PO_newRow.Item("LOT_GENTANKA_JUR") = l_Zaiko
                            End If
                        End If
                    End If
                End If
            End If

            ' As with the product code, a blank quantity is allowed only for codes 490 and 491.
            If PO_newRow.Item("SUR").ToString.Trim = "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString
                    Case "490", "491"
                        '処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            If PO_newRow.Item("KAZEI_CD").ToString.Trim = "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString
                    Case "490", "491"
                        '処理なし
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                ' A negative KazeiLstIdx skips the tax checks and the customer override. A
                ' non-blank but unmatched code is therefore not reported here.
                If CInt(PO_newRow.Item("KazeiLstIdx")) >= 0 Then
                    If g_KazeiLst(CInt(PO_newRow.Item("KazeiLstIdx"))).KazeiMst.ZEIBUN <> FKDef.genmZeiBun.Uri Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「売上」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                    '納期日付が施行日より前であればエラー
                    If PO_newRow.Item("NOUKI_YMD").ToString.Trim <> "" Then
                        l_MinSEKOU = g_KazeiLst(CInt(PO_newRow.Item("KazeiLstIdx"))).KazeiMst.MinSEKOU
                        ' The earliest effective date of the tax class is compared as a string
                        ' against the delivery date, so both must share the same fixed-width
                        ' format.
                        If PO_newRow.Item("NOUKI_YMD").ToString.Trim < l_MinSEKOU Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定した税区分の施工日(" & Com06.Com06_DayFmt(l_MinSEKOU) & ")より納期が前のため登録できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                    If CInt(PO_newRow.Item("TokskLstIdx")) >= 0 Then
                        '得意先マスタ.取引先課税区分 = 【非課税】の場合、非課税の課税区分をセット
                        If g_TokskLst(CInt(PO_newRow.Item("TokskLstIdx"))).TokskMst.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                            ' The override happens after the imported tax code has been validated.
                            ' A customer whose TAX_PROC_FL is Nasi gets FK01.gunyHIKZI_URI_CD
                            ' stored in the row, whatever code was imported.
                            PO_newRow.Item("KAZEI_CD") = FK01.gunyHIKZI_URI_CD
                        End If
                    End If

                End If
            End If

            ' The warehouse is kept only for codes 410, 420 and 430. For every other code it is
            ' blanked, which runs after the lot lookup has already read SOUKO_CD.
            If PO_newRow.Item("DENKU_CD").ToString = "410" OrElse
                   PO_newRow.Item("DENKU_CD").ToString = "420" OrElse
                   PO_newRow.Item("DENKU_CD").ToString = "430" Then
                '在庫要の商品は倉庫の指定が必須かチェック
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                    If PO_newRow.Item("SOUKO_CD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                        PO_blnErrFlg = True
                    End If
                End If
            Else
                PO_newRow.Item("SOUKO_CD") = ""
            End If

            '通貨単価、通貨金額の小数点以下桁数チェック
            If PO_newRow.Item("TUKA_CD").ToString <> "JPY" Then
                '通貨単価
                If Not IsKoumokuSelected("GAI_TANKA") Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨のデータをインポートする場合は外貨単価を指定してください。（日本円の単価はレートから自動算出されるため指定無効です）")
                    PO_blnErrFlg = True
                ElseIf CInt(PO_newRow.Item("TukaLstIdx")) >= 0 Then
                    ' A non-normal return flags the row. A return of -255 also stops the remaining
                    ' checks, and the function then returns C_ERROR.
                    intRtn = CheckDecimalPointValue_TukaTanka(PO_newRow.Item("GAI_TANKA").ToString.Trim, CInt(PO_newRow.Item("TukaLstIdx")), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                    If intRtn <> C_NORMAL Then
                        PO_blnErrFlg = True
                        If intRtn = -255 Then
                            Exit Try
                        End If
                    End If
                End If

                '通貨金額
                If IsKoumokuSelected("GAI_KIN") AndAlso
                  CInt(PO_newRow.Item("TukaLstIdx")) >= 0 Then
                    ' The amount check runs only when the GAI_KIN column is selected and the
                    ' currency was found. Its return codes are handled like the unit-price check
                    ' above.
                    intRtn = CheckDecimalPointValue_TukaKin(PO_newRow.Item("GAI_KIN").ToString.Trim, CInt(PO_newRow.Item("TukaLstIdx")), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                    If intRtn <> C_NORMAL Then
                        PO_blnErrFlg = True
                        If intRtn = -255 Then
                            Exit Try
                        End If
                    End If
                End If
            End If

            ' This line is reached only when no Exit Try or exception occurred. Data errors alone
            ' still return C_NORMAL, with PO_blnErrFlg set.
            ImportDataErrChk_Jyu = C_NORMAL

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this module's
            ' type and method name.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 受注情報の取得
    ''' </summary>
    ''' <param name="PI_frmSyori">処理中画面</param>
    ''' <param name="PO_sLineArray"></param>
    ''' <param name="PI_IsIncludeHeader"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:OK/100:中止/-255:Error</returns>
    Private Function MakeJyuLst(ByRef PI_frmSyori As FRM_COM09_001,
                            ByRef PO_sLineArray() As String,
                            ByVal PI_IsIncludeHeader As Boolean,
                            ByRef PO_ErrMsg As String) As Integer

        ' This stays C_ERROR unless the loop completes (C_NORMAL) or is cancelled (100).
        MakeJyuLst = C_ERROR
        Dim intRtn As Integer

        Dim JyuHd As New CLS_D06_Jyu.gtypJyuHd
        Dim JyuBd As New CLS_D06_Jyu.gtypJyuBd
        Dim wkImp_Key As String = ""    'ImportDataから伝票キー取得
        Dim wkRn As Integer = 1         '明細連番のワーク

        Dim wkImportData As New DataTable
        Dim l_blnAddAllErr As Boolean
        Try
            'リストのクリア
            _orderHeaders.Clear()
            PO_ErrMsg = ""

            Dim drArr() As DataRow
            '取込データ項目を取得
            drArr = _importDataSet.Tables("JyuImp").Select(Nothing, "IMP_KEY ASC ")
            Dim strImpKey As String = ""
            ' Clone copies only the schema. The sorted rows are then imported in key order.
            wkImportData = _importDataSet.Tables("JyuImp").Clone

            For Each impRow As DataRow In drArr
                wkImportData.ImportRow(impRow)

                ' ReadCnt counts distinct keys, not rows. Keys A, A, B add 2.
                If strImpKey <> impRow.Item("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    strImpKey = impRow.Item("IMP_KEY").ToString
                End If
            Next

            'プログレスバー Max設定
            PI_frmSyori.ShowProgress(1, 0, wkImportData.Rows.Count)

            'データの読み込み
            For Row1 As Integer = 0 To wkImportData.Rows.Count - 1

                ' Normally true only on the first row of a slip. wkImp_Key is updated only when a
                ' slip is built, so rows of skipped slips each re-enter here.
                If wkImportData.Rows(Row1).Item("IMP_KEY").ToString <> wkImp_Key Then
                    'エラーリストにあり？
                    Dim drOffset() As DataRow
                    For RowErr As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        If wkImportData.Rows(Row1).Item("IMP_KEY").ToString = m_ImpDataErrLst_Den(RowErr).Imp_Key Then
                            ' The header line goes in once, as row 1, and only when the error list
                            ' is still empty.
                            If PI_IsIncludeHeader AndAlso
                            m_ImpDataErrLst.Count = 0 Then
                                '先頭にヘッダーをいれる
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                            End If

                            ' RowIdxInTxtFile is one-based, hence the -1 into PO_sLineArray: row 5
                            ' writes PO_sLineArray(4). Each row of an erroneous slip re-enters and
                            ' is written separately.
                            AddToImpErrLst(m_ImpDataErrLst,
                                   CInt(wkImportData.Rows(Row1).Item("RowIdxInTxtFile")),
                                   PO_sLineArray(CInt(wkImportData.Rows(Row1).Item("RowIdxInTxtFile")) - 1).ToString)

                            GoTo PROC_CONTINUE
                        End If
                    Next

                    l_blnAddAllErr = False
                    ' In all-or-nothing mode, once any error has been recorded, later slips are
                    ' neither built nor added.
                    If m_ImpDataErrLst.Count <> 0 AndAlso
                    m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                        'エラーが１件でもあった場合には全件取込中止の場合 纏めて処理するためパス
                    Else
                        ' The slip header is built from the first row of the slip.
                        intRtn = SetJyuStructForAdd(wkImportData.Rows(Row1), JyuHd, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then
                            Exit Try
                        End If

                        wkImp_Key = wkImportData.Rows(Row1).Item("IMP_KEY").ToString
                        wkRn = 1    '明細連番
                        ' Doubling single quotes keeps keys that contain an apostrophe valid
                        ' inside the Select filter.
                        drOffset = wkImportData.Select("IMP_KEY = '" & wkImp_Key.Replace("'", "''") & "'", "")
                        '明細追加
                        For rn1 As Integer = 0 To drOffset.Length - 1
                            ' Each body row is routed to a builder chosen by its trimmed DENKU_CD.
                            ' Codes not listed use the general builder.
                            Select Case drOffset(rn1).Item("DENKU_CD").ToString.Trim
                                Case "490", "491"
                                    intRtn = SetJyuBdStructForAdd_Tekiyou(drOffset(rn1), JyuHd, JyuBd, wkRn, PO_ErrMsg)
                                Case "412", "422", "432"
                                    intRtn = SetJyuBdStructForAdd_Nebiki(drOffset(rn1), JyuHd, JyuBd, wkRn, PO_ErrMsg)
                                Case "413", "433"
                                    intRtn = SetJyuBdStructForAdd_Keihi(drOffset(rn1), JyuHd, JyuBd, wkRn, PO_ErrMsg)
                                Case Else
                                    intRtn = SetJyuBdStructForAdd(drOffset(rn1), JyuHd, JyuBd, wkRn, PO_ErrMsg)
                            End Select

                            ' A stock-calculation failure does not abort. The row is still added
                            ' and the slip is recorded as an error afterwards. Any other
                            ' non-normal return aborts the whole build with C_ERROR.
                            Select Case intRtn
                                Case C_ERROR_Zaiko_Keisan
                                    l_blnAddAllErr = True
                                Case C_NORMAL
                                    'Do Nothing
                                Case Else
                                    Exit Try
                            End Select

                            JyuHd.Bd.Add(JyuBd)
                            ' After the loop wkRn is one more than the number of body rows: three
                            ' rows leave it at 4, which is passed on to UpdateJyuStruct.
                            wkRn = wkRn + 1
                        Next
                        ' The customer master comes from the TokskLstIdx of the slip's first row.
                        intRtn = UpdateJyuStruct(JyuHd, g_TokskLst(CInt(wkImportData.Rows(Row1).Item("TokskLstIdx"))).TokskMst, wkRn, PO_ErrMsg)
                        If intRtn <> C_NORMAL Then
                            Exit Try
                        End If
                        ' The slip is fully built at this point, but a stock-calculation failure
                        ' on any body row sends all its rows to m_ImpDataErrLst instead of
                        ' _orderHeaders.
                        If l_blnAddAllErr Then
                            ' Every row with this key is recorded before the GoTo. Because
                            ' wkImp_Key already holds this key, the slip's remaining rows do not
                            ' re-enter.
                            For RowErr As Integer = 0 To wkImportData.Rows.Count - 1
                                If wkImportData.Rows(RowErr).Item("IMP_KEY").ToString = wkImp_Key Then
                                    If PI_IsIncludeHeader AndAlso
                                    m_ImpDataErrLst.Count = 0 Then
                                        '先頭にヘッダーをいれる
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                    End If

                                    AddToImpErrLst(m_ImpDataErrLst,
                                           CInt(wkImportData.Rows(RowErr).Item("RowIdxInTxtFile")),
                                           PO_sLineArray(CInt(wkImportData.Rows(RowErr).Item("RowIdxInTxtFile")) - 1).ToString)

                                End If
                            Next
                            GoTo PROC_CONTINUE
                            If m_ImpDataErrLst.Count <> 0 AndAlso
                            m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                GoTo PROC_CONTINUE
                            End If

                        End If
                        ' Only slips with no error in this pass reach _orderHeaders.
                        _orderHeaders.Add(JyuHd)

                    End If
                End If
PROC_CONTINUE:
                PI_frmSyori.ShowProgress(1, Row1 + 1, wkImportData.Rows.Count)
                ' DoEvents lets the processing form repaint and register a Cancel click while the
                ' loop runs.
                System.Windows.Forms.Application.DoEvents()

                ' Cancelling returns 100 and leaves in _orderHeaders whatever slips were built so
                ' far.
                If PI_frmSyori.CancelClicked Then
                    '中止がクリックされた場合は、エラーメッセージをセットしてエラーリターン
                    MakeJyuLst = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next


            ' Reached only after every row was processed without an abort or a cancel.
            MakeJyuLst = C_NORMAL

        Catch ex As Exception
            ' The message names this method via frame 0, and the return value remains C_ERROR.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        End Try

    End Function

End Module
