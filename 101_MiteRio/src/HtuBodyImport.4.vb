' Validates imported purchase-order rows and groups them into order header structures with their
' detail lines for registration. ImportDataErrChk_Htu checks one row at a time, recording messages
' in an error list and raising a flag rather than stopping, and may rewrite KAZEI_CD and SOUKO_CD
' in the row itself. MakeHtuLst sorts the import table by IMP_KEY and treats each run of equal
' keys as one order. For each order it builds the header through SetHtuStructForAdd, picks a
' detail builder for each row by DENKU_CD, and adds the finished header to _htuHeaders. Rows of
' orders listed in m_ImpDataErrLst_Den, or with a detail whose product could not be resolved, are
' copied with their original text lines into m_ImpDataErrLst instead.
Option Strict On
Option Explicit On

Partial Module HtuBodyImport
    '------------------------------------------------------
    ' 処理件数
    '------------------------------------------------------

    Private Function ImportDataErrChk_Htu(ByRef PO_newRow As DataRow, _
        ByRef PO_ImpErrLst As List(Of SlipImportHelpers.typImpErr), _
        ByVal PI_Row As Integer, _
        ByRef PO_blnErrFlg As Boolean, _
        ByRef PO_ErrMsg As String) As Integer

        ' Each failed rule adds a message at row PI_Row + 1 and sets PO_blnErrFlg, and checking
        ' goes on, so one row can collect several messages. The return value stays 0 for such
        ' validation errors. It is -255 only on an exception or when a decimal-place helper
        ' reports -255, so callers must read PO_blnErrFlg, not the return code, to know whether
        ' the row is valid.
        Dim iRtn As Integer = -255
        ' Holds the result of the foreign-currency decimal checks; any non-zero value flags the
        ' row, and -255 also ends the function at once.
        Dim intRet As Integer = 0
        Try
            '問３．採番方法の不一致チェック（手入力の場合、発注（No）項目をチェック）
            If g_Saiban.SaibanHou_Htu = FKDef.genmSaibanHou.Nyuryoku Then
                ' Under manual numbering the order number must be one of the selected import items
                ' and, checked below, must be non-blank after trimming.
                If SlipImportHelpers.IsKoumokuSelected("HTU_NO") = False Then
                    SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に発注Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow("HTU_NO").ToString.Trim = "" Then
                        SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、発注Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '○ 納期
            If PO_newRow("NOUKI_YMD").ToString = "" Then
                SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期が指定されていません。")
                PO_blnErrFlg = True
            ElseIf PO_newRow("NOUKI_YMD").ToString < PO_newRow("DEN_YMD").ToString Then
                SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納期には発注日以降の日付を入力して下さい。")
                PO_blnErrFlg = True
            End If

            '現掛区分と伝区の整合性チェック
            Select Case CType(PO_newRow("GENKAKE_FL"), Integer)
                ' GENKAKE_FL decides which DENKU_CD values are allowed: an empty Case branch
                ' accepts the code and any other code is reported. 090 and 091 pass under all
                ' three listed values, while 014 passes only under Kake; a GENKAKE_FL matching
                ' none of the three cases skips this check.
                Case FKDef.genmGenKakeFl.Kake
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "010", "012", "013", "090", "091", "014"
                        Case Else
                            SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Cash
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "020", "022", "023", "090", "091"
                        Case Else
                            SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Mae
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "030", "032", "033", "090", "091"
                        Case Else
                            SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【前払】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            '商品コードが未指定の場合は、発注情報取得では対象データがない。（ありえない）
            '但し、インポート時に伝区が諸経費（新消費税）と指定されていた場合は商品コードは省略可となる
            If PO_newRow("HIN_CD").ToString = "" Then
                ' A blank product code is an error except for DENKU_CD 090 or 091, the same pair
                ' that is exempt from the quantity and tax-class checks and is sent to
                ' SetHtuBdStructForAdd_Tekiyou in MakeHtuLst.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090", "091"
                    Case Else
                        SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '○ 伝区
            Select Case PO_newRow("DENKU_CD").ToString
                ' DENKU_CD 014 requires a product whose master has SYOKEIHI_FL = 1, and every
                ' other code forbids such a product; a negative HinLstIdx skips both checks.
                Case "014"
                    If CType(PO_newRow("HinLstIdx"), Integer) >= 0 Then
                        If g_HinLst(CType(PO_newRow("HinLstIdx"), Integer)).HinMst.SYOKEIHI_FL <> 1 Then
                            SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費の場合は諸経費の商品を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case Else
                    If CType(PO_newRow("HinLstIdx"), Integer) >= 0 Then
                        If g_HinLst(CType(PO_newRow("HinLstIdx"), Integer)).HinMst.SYOKEIHI_FL = 1 Then
                            SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費ではない場合、諸経費の商品は指定できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
            End Select

            '発注の場合①　数量の必須入力チェック
            '数量の入力は必須とします。
            '< チェック仕様 >
            '　・チェック項目 ： 発注の場合  数量の必須入力チェック
            '　・チェック時点 ： 書込み実行時（インポート時）
            '　・チェック内容 ： 数量が入力されているかどうかのチェック
            '　・エラーメッセージ ：
            '　　「数量が指定されていません。」
            'ユーザーからの要望により、下記仕様に変更
            '伝区が090及び091以外の場合、数量の入力は必須。
            If PO_newRow("SUR").ToString.Trim = "" Then
                ' A blank or whitespace-only quantity is accepted only for DENKU_CD 090 and 091.
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090", "091"
                    Case Else
                        SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '■課税区分の必須入力チェック
            '課税区分の入力は必須とします。
            '< チェック仕様 >
            '　・チェック項目 ： 課税区分の必須入力チェック
            '　・チェック時点 ： 書込み実行時（インポート時）
            '　・チェック内容 ： 課税区分が入力されているかどうかのチェック
            '　・エラーメッセージ ：
            '　　「課税区分が指定されていません。」
            'SMS-Jの会社ﾃﾞｰﾀベース設定でも納品の登録では本項目は必須であるため、仕様として追加する必要があり
            '納品の登録に仕様通りに実装されているため発注の登録にも追加

            If PO_newRow("KAZEI_CD").ToString.Trim = "" Then
                '伝区が090及び091以外の場合、課税区分の入力は必須。
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "090", "091"
                    Case Else
                        SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                ' When a tax class is given and KazeiLstIdx is non-negative, its ZEIBUN must be
                ' Sir and the delivery date must not come before its MinSEKOU by string order. If
                ' the supplier's TAX_PROC_FL is Nasi, KAZEI_CD is also overwritten; a negative
                ' index skips all three steps.
                If CType(PO_newRow("KazeiLstIdx"), Integer) >= 0 Then
                    '課税区分は仕入の条件
                    If g_KazeiLst(CType(PO_newRow("KazeiLstIdx"), Integer)).KazeiMst.ZEIBUN <> FKDef.genmZeibun.Sir Then
                        SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「仕入」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("NOUKI_YMD").ToString.Trim <> "" Then
                        ' MinSEKOU is passed through Com06_DayFmt only for the message text; the
                        ' comparison itself uses the raw strings.
                        Dim SEKOUYMD As String = g_KazeiLst(CType(PO_newRow("KazeiLstIdx"), Integer)).KazeiMst.MinSEKOU
                        If PO_newRow("NOUKI_YMD").ToString.Trim < SEKOUYMD Then
                            SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定した税区分の施工日(" & Com06_DayFmt(SEKOUYMD) & ")より納期が前のため登録できません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                    If CType(PO_newRow("SirskLstIdx"), Integer) >= 0 Then
                        If g_SirskLst(CType(PO_newRow("SirskLstIdx"), Integer)).SirskMst.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                            ' The replacement comes after the ZEIBUN and MinSEKOU checks, so those
                            ' checks judge the imported code. It is written into the DataRow
                            ' object, so anything reading this row afterwards sees
                            ' FK01.gunyHIKZI_SIR_CD instead.
                            PO_newRow("KAZEI_CD") = FK01.gunyHIKZI_SIR_CD
                        End If
                    End If
                End If
            End If

            '問２．倉庫コード必須エラー
            '伝区 = 010, 012, 020, 022, 030, 032　かつ
            '在庫区分 = 要 の場合、データの登録を行なわない。
            Select Case PO_newRow("DENKU_CD").ToString
                ' For these codes a product whose ZAIKO_YOUHI is Need must carry a warehouse code;
                ' for every other code SOUKO_CD is blanked in the row, so later steps reading it
                ' see an empty value.
                Case "010", "012", "020", "022", "030", "032"
                    If CType(PO_newRow("HinLstIdx"), Integer) >= 0 Then
                        If g_HinLst(CType(PO_newRow("HinLstIdx"), Integer)).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            If PO_newRow("SOUKO_CD").ToString = "" Then
                                SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                Case Else
                    PO_newRow("SOUKO_CD") = ""
            End Select

            '■外貨単価の必須入力チェック
            '（通貨コードがＪＰＹ以外の場合、外貨単価項目はインポート必須とする）
            '問６．インポート時の単価と金額の再計算
            If PO_newRow("TUKA_CD").ToString <> "JPY" Then
                ' Any TUKA_CD other than "JPY", blank included, requires GAI_TANKA to be a
                ' selected import item, whose decimal places are then checked against the currency
                ' at TukaLstIdx.
                If SlipImportHelpers.IsKoumokuSelected("GAI_TANKA") = False Then
                    SlipImportHelpers.AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨のデータをインポートする場合は外貨単価を指定してください。（日本円の単価はレートから自動算出されるため指定無効です）")
                    PO_blnErrFlg = True
                Else
                    If CType(PO_newRow("TukaLstIdx"), Integer) >= 0 Then
                        ' The helpers receive PI_Row rather than PI_Row + 1 and add their own
                        ' messages to PO_ImpErrLst.
                        intRet = SlipImportHelpers.CheckDecimalPointValue_TukaTanka(PO_newRow("GAI_TANKA").ToString.Trim, CType(PO_newRow("TukaLstIdx"), Integer), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If intRet <> 0 Then
                            PO_blnErrFlg = True
                            If intRet = -255 Then Return iRtn
                        End If
                    End If
                End If
                ' GAI_KIN is optional, but when selected it gets the same decimal-place check
                ' against the currency.
                If SlipImportHelpers.IsKoumokuSelected("GAI_KIN") = True Then
                    If CType(PO_newRow("TukaLstIdx"), Integer) >= 0 Then
                        intRet = SlipImportHelpers.CheckDecimalPointValue_TukaKin(PO_newRow("GAI_KIN").ToString.Trim, CType(PO_newRow("TukaLstIdx"), Integer), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If intRet <> 0 Then
                            PO_blnErrFlg = True
                            If intRet = -255 Then Return iRtn
                        End If
                    End If
                End If
            End If

            ' Reached when no exception and no -255 from the helpers occurred; rows with
            ' validation errors still end here with 0.
            iRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this type and
            ' method; iRtn stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
              st.GetMethod().ReflectedType.ToString + vbCrLf + _
              st.GetMethod().Name
        End Try

        Return iRtn

    End Function

    '------------------------------------------------------
    ' 発注Hdリスト作成処理
    '------------------------------------------------------
    Private Function MakeHtuLst(ByRef PI_frmSyori As FRM_COM09_001, _
          ByRef PO_sLineArray() As String, _
          ByVal PI_IsIncludeHeader As Boolean, _
          ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when every row is processed, 100 when cancelled, and -255 on an exception or
        ' when a builder fails with a code other than the -50 handled in the detail loop. A -50
        ' from SetHtuStructForAdd is not tolerated and also ends the run with -255.
        Dim iRtn As Integer = -255
        Dim iRet As Integer
        ' One header and one detail variable serve every order: SetHtuStructForAdd reinitialises
        ' the header per order, and the detail variable is filled and added once per row.
        Dim HtuHdStruct As New CLS_D21_Htu.gtypHtuHd
        Dim HtuBdStruct As New CLS_D21_Htu.gtypHtuBd
        ' Key of the order being built. It changes only when a header is built, so each row of a
        ' skipped order re-enters the new-order branch, which is how every row of that order
        ' reaches the error list.
        Dim strDenNo As String = ""
        ' One-based line number within the order, reset to 1 per order. After the detail loop it
        ' equals the detail count plus one; three rows use 1, 2, 3 and pass 4 to UpdateHtuStruct.
        Dim lngDentyp As Integer = 1
        Dim dt1 As DataTable = New DataTable
        ' Set when any detail builder returns -50; the order is then dropped instead of added.
        Dim blnExcludeHdFromGetListFlg As Boolean = False
        Dim rowsParent1() As DataRow
        Dim ImpData As DataRow

        Try
            ' Cleared first so orders from an earlier call are not carried over.
            _htuHeaders.Clear()
            PO_ErrMsg = ""

            'インポート取り込みデータから
            'A.AddからZへの変換用情報の不足チェックをする
            'B.Add用として発注情報を変換するためのリストに格納する

            rowsParent1 = _htuImportDataSet.Tables("HtuImp").Select(Nothing, "IMP_KEY ASC ")
            Dim strImpKey As String = ""
            ' Clone copies only the schema; rows are imported below in IMP_KEY order so that rows
            ' of one order sit next to each other.
            dt1 = _htuImportDataSet.Tables("HtuImp").Clone()

            For Each ImpData In rowsParent1
                dt1.ImportRow(ImpData)
                ' Counts distinct keys, which works only because the rows are sorted: keys A, A, B
                ' add 2 to ReadCnt.
                If strImpKey <> ImpData("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    strImpKey = ImpData("IMP_KEY").ToString
                End If
            Next
            PI_frmSyori.ShowProgress(1, 0, dt1.Rows.Count)

            '発注明細の数分、ループ
            '発注ヘッダーが切り替わるまで1発注のデータとして扱う
            For intLpCnt1 As Integer = 0 To dt1.Rows.Count - 1

                ' Only the first row of a new key does the order work; later rows of a built order
                ' fall straight to the progress step, since the detail loop already used them.
                If dt1.Rows(intLpCnt1)("IMP_KEY").ToString <> strDenNo Then

                    'エラーフラグが立っている明細データは処理対象外とする
                    For intLpCnt2 As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        If dt1.Rows(intLpCnt1)("IMP_KEY").ToString = m_ImpDataErrLst_Den(intLpCnt2).Imp_Key Then
                            If PI_IsIncludeHeader = True Then
                                ' When the file has a header line, it is written once as entry 1
                                ' before the first error line, so the error output keeps the
                                ' column header.
                                If m_ImpDataErrLst.Count = 0 Then
                                    SlipImportHelpers.AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                End If
                            End If
                            SlipImportHelpers.AddToImpErrLst(m_ImpDataErrLst, CInt(dt1.Rows(intLpCnt1)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt1.Rows(intLpCnt1)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo Label_SetNextRow2
                        End If
                    Next

                    ' Orders are built while no error has been collected, or always when
                    ' TorikomiErrType is not AllErr; in AllErr mode, once any error is recorded,
                    ' the remaining orders are not built.
                    If m_ImpDataErrLst.Count = 0 OrElse SlipImportHelpers.m_joken.TorikomiErrType <> SlipImportHelpers.enmTorikomiErrType.AllErr Then
                        'ヘッダー情報取得
                        iRet = SetHtuStructForAdd(dt1.Rows(intLpCnt1), HtuHdStruct, PO_ErrMsg)
                        ' Any non-zero result, including -50 for a settlement-date failure, ends
                        ' the run with -255.
                        If iRet <> 0 Then GoTo Label_exit

                        'ループを組んで登録処理へのダイレクトなセットを行う
                        strDenNo = dt1.Rows(intLpCnt1)("IMP_KEY").ToString
                        lngDentyp = 1
                        blnExcludeHdFromGetListFlg = False
                        ' rowsParent1 is reused for just this order's rows, taken from the sorted
                        ' copy dt1.
                        rowsParent1 = dt1.Select("IMP_KEY = '" + strDenNo + "'", "")

                        For intLpCntHtu As Integer = 0 To rowsParent1.Length - 1

                            ' DENKU_CD picks the builder: 090/091 Tekiyou, 012/022/032 Nebiki,
                            ' 013/033/014 Keihi, anything else the general one; each receives the
                            ' header and the current line number.
                            Select Case rowsParent1(intLpCntHtu)("DENKU_CD").ToString.Trim
                                Case "090", "091"
                                    '摘要の場合
                                    '----------------------------------------------------------------
                                    iRet = SetHtuBdStructForAdd_Tekiyou(rowsParent1(intLpCntHtu), HtuHdStruct, HtuBdStruct, lngDentyp, PO_ErrMsg)

                                Case "012", "022", "032"
                                    '値引の場合
                                    '----------------------------------------------------------------
                                    iRet = SetHtuBdStructForAdd_Nebiki(rowsParent1(intLpCntHtu), HtuHdStruct, HtuBdStruct, lngDentyp, PO_ErrMsg)

                                Case "013", "033", "014"
                                    '諸経費の場合
                                    '----------------------------------------------------------------
                                    iRet = SetHtuBdStructForAdd_Keihi(rowsParent1(intLpCntHtu), HtuHdStruct, HtuBdStruct, lngDentyp, PO_ErrMsg)

                                Case Else
                                    '----------------------------------------------------------------
                                    iRet = SetHtuBdStructForAdd(rowsParent1(intLpCntHtu), HtuHdStruct, HtuBdStruct, lngDentyp, PO_ErrMsg)
                            End Select
                            ' -50 marks the order for exclusion but the loop goes on, so every row
                            ' is still built and its detail added; any other non-zero code aborts
                            ' the run.
                            If iRet <> -50 Then
                                If iRet <> 0 Then GoTo Label_exit
                            Else
                                '商品コードの取得が出来なかった場合、本発注情報を処理対象外とする
                                blnExcludeHdFromGetListFlg = True
                            End If

                            'リストに追加する処理を入れる
                            '----------------------------------------------------------------
                            HtuHdStruct.Bd.Add(HtuBdStruct)
                            lngDentyp += 1

                        Next

                        ' Called after all details are added, with the supplier master from the
                        ' order's first row and the next free line number.
                        iRet = UpdateHtuStruct(HtuHdStruct,
                                               SlipImportHelpers.g_SirskLst(CType(dt1.Rows(intLpCnt1)("SirskLstIdx"), Integer)).SirskMst,
                                               lngDentyp,
                                               PO_ErrMsg)

                        If iRet <> 0 Then GoTo Label_exit

                        ' For an excluded order, every row with its key goes to m_ImpDataErrLst,
                        ' with the file header first when needed, and the header is not added to
                        ' _htuHeaders.
                        If blnExcludeHdFromGetListFlg = True Then
                            '対象商品コードの内、[０９０][０９１]以外が一件でも取得出来なかった場合には、対象発注情報のインポートは行わない
                            '（取得できなかった情報の行について、該当箇所をないことしてインポートしてしまうような事故を起こさないようにする為）
                            '商品コードが取得出来なかった場合、その旨のエラーメッセージを出す必要があるため、発注情報のインポートを終了させるㇷ゚ロセスを別に用意する必要があるが、
                            '　そのためエラーメッセージは別途ｾｯﾄされているものとする
                            'したがってこの段階ではエラー内容はブランク

                            For intLpCntHtu As Integer = 0 To dt1.Rows.Count - 1
                                If dt1.Rows(intLpCntHtu)("IMP_KEY").ToString = strDenNo Then
                                    If PI_IsIncludeHeader = True Then
                                        If m_ImpDataErrLst.Count = 0 Then
                                            SlipImportHelpers.AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                        End If
                                    End If
                                    SlipImportHelpers.AddToImpErrLst(m_ImpDataErrLst, CInt(dt1.Rows(intLpCntHtu)("RowIdxInTxtFile")), PO_sLineArray(CInt(dt1.Rows(intLpCntHtu)("RowIdxInTxtFile")) - 1).ToString)
                                End If
                            Next
                            GoTo Label_SetNextRow2

                            ' エラーリストにエラーがある場合、かつAllErrタイプの場合、Addしない
                            If m_ImpDataErrLst.Count <> 0 AndAlso SlipImportHelpers.m_joken.TorikomiErrType = SlipImportHelpers.enmTorikomiErrType.AllErr Then
                                GoTo Label_SetNextRow2
                            End If
                        End If
                        ' Only orders that passed every step reach this line.
                        _htuHeaders.Add(HtuHdStruct)
                    End If
                End If

' Skipped rows and built orders both reach the progress update, which runs once per row of dt1.
Label_SetNextRow2:
                '処理件数出力
                PI_frmSyori.ShowProgress(1, intLpCnt1 + 1, dt1.Rows.Count)
                '画面の再表示（さらに、他のイベント処理も済ましてしまう）
                Application.DoEvents()

                '処理中止ボタンが押されたか
                If PI_frmSyori.CancelClicked = True Then
                    ' Cancel is checked after each row; 100 tells the caller the run was stopped,
                    ' with orders built so far left in _htuHeaders.
                    iRtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Label_exit
                End If
            Next
            iRtn = 0

        Catch ex As Exception
            ' After the message is built, control falls through to Label_exit and returns -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
              st.GetMethod().ReflectedType.ToString + vbCrLf + _
              st.GetMethod().Name
        End Try

Label_exit:

        Return iRtn
    End Function

    '------------------------------------------------------
    ' 発注ヘッダー情報格納処理（登録）
    '------------------------------------------------------
    Private Function SetHtuStructForAdd(ByVal PI_ImpData As DataRow, _
        ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd, _
        ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the header is filled, -50 when the settlement date cannot be computed
        ' (the message is then in m_ImpErrLst and PO_ErrMsg), and -255 on an exception.
        Dim iRtn As Integer = -255
        Dim iRetCd As Integer
        Dim HasError As Boolean = False

        Try
            PO_ErrMsg = ""
            ' Initialize runs first so values from a previous order do not stay in the structure
            ' MakeHtuLst reuses.
            PO_HdStruct.Initialize()

            PO_HdStruct.KAISYA_CD = FK01.gstrKaiCd

            ' The imported order number is kept only under manual numbering; otherwise it is left
            ' blank.
            If g_Saiban.SaibanHou_Htu = FKDef.genmSaibanHou.Nyuryoku Then
                PO_HdStruct.HTU_NO = PI_ImpData("HTU_NO").ToString
            Else
                PO_HdStruct.HTU_NO = ""
            End If

            PO_HdStruct.JDATA_NO = 0
            PO_HdStruct.JYU_NO = ""
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString
            ' FK01_CalcKessanYmd derives SETL_YMD from DEN_YMD; -100 gets its own message and any
            ' other non-zero code a generic one that includes the date.
            iRetCd = FK01.FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If iRetCd <> 0 Then
                If iRetCd = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "発注日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" & PO_HdStruct.DEN_YMD & ")"
                End If
                'ココでエラーとしてエラーリストに追加する

                SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                HasError = True
            Else
                PO_HdStruct.NOUKI_YMD = PI_ImpData("NOUKI_YMD").ToString
                PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString
                PO_HdStruct.SIRSK_CD = PI_ImpData("SIRSK_CD").ToString
                PO_HdStruct.SIRSK_NM1 = PI_ImpData("SIRSK_NM1").ToString.Trim
                PO_HdStruct.SIRSK_NM2 = PI_ImpData("SIRSK_NM2").ToString.Trim
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString

                ' GENKAKE_FL and TAX_PROC_FL are converted with CType, so a value that cannot be
                ' converted raises an exception and the function returns -255.
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData("GENKAKE_FL"), FKDef.genmGenKakeFl)
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString        '部課コード
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString    '事業コード

                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim
                PO_HdStruct.CHOKUSO_CD = PI_ImpData("CHOKUSO_CD").ToString.Trim
                PO_HdStruct.CHOKUSO_NM1 = PI_ImpData("CHOKUSO_NM1").ToString.Trim
                PO_HdStruct.CHOKUSO_NM2 = PI_ImpData("CHOKUSO_NM2").ToString.Trim
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
                PO_HdStruct.ADR3 = PI_ImpData("ADR3").ToString.Trim
                PO_HdStruct.ADR4 = PI_ImpData("ADR4").ToString.Trim
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim
                PO_HdStruct.FAXNO = PI_ImpData("FAXNO").ToString.Trim
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim

                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
                PO_HdStruct.TUKA_CD = PI_ImpData("TUKA_CD").ToString.Trim
                ' RATE is converted the same way, so an unconvertible value also ends in the
                ' exception path.
                PO_HdStruct.RATE = CType(PI_ImpData("RATE"), Decimal)
                PO_HdStruct.SHIP_VIA = PI_ImpData("SHIP_VIA").ToString.Trim
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim

                ' DENHA_FL 0, IMPORT_FL 1 and KousinSiji Add, set further down, are the same for
                ' every header built here.
                PO_HdStruct.DENHA_FL = 0
                PO_HdStruct.IMPORT_FL = 1
                PO_HdStruct.INPMAN = FK01.gstrInpMan

                ' KNG_HSU_FL and TAX_HSU_FL come from the supplier master only when SirskLstIdx is
                ' non-negative; otherwise they keep the values Initialize set.
                If CType(PI_ImpData("SirskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.KNG_HSU_FL = SlipImportHelpers.g_SirskLst(CType(PI_ImpData("SirskLstIdx"), Integer)).SirskMst.KNG_HSU_FL
                End If
                If CType(PI_ImpData("SirskLstIdx"), Integer) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = SlipImportHelpers.g_SirskLst(CType(PI_ImpData("SirskLstIdx"), Integer)).SirskMst.TAX_HSU_FL
                End If
                PO_HdStruct.CNTER_Sir = -1
                PO_HdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add
            End If

            ' HasError is set only by the settlement-date failure, which maps to -50.
            If HasError = True Then
                iRtn = -50
            Else
                iRtn = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
              st.GetMethod().ReflectedType.ToString + vbCrLf + _
              st.GetMethod().Name
        End Try

        Return iRtn

    End Function

End Module
