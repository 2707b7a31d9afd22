' Validates and assembles imported purchase slips. ImportDataErrChk_Sir checks one imported
' purchase row against the numbering mode, closing date, cash/credit type, slip-type code,
' product, lot, tax and currency rules. Each problem is appended to the passed error list and
' raises the row's error flag. It can also rewrite the row's KAZEI_CD and SOUKO_CD. MakeSirLst
' then walks the SirImp table sorted by IMP_KEY and builds one header with its detail lines per
' key into _purchaseHeaderList. Slips whose key is listed in m_ImpDataErrLst_Den, or that fail
' while being built, have their original text lines copied to m_ImpDataErrLst instead.
Option Explicit On

Imports MiteRio.FKDef

Partial Module ImportDataMapper

    ''' <summary>
    ''' 指定テーブルの行の内容に対し、入力チェックを行う。
    ''' </summary>
    Private Function ImportDataErrChk_Sir(ByRef PO_newRow As DataRow, ByRef PO_ImpErrLst As List(Of typImpErr), _
                                          ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the end of the Try block is reached, so an exception or a -255 from a
        ' currency check returns -255; rule violations alone still return 0 and are reported only
        ' through the list and the flag.
        Dim LC_Sts As Integer = -255

        Dim LW_GaiBun As String
        Dim LW_Sts As Integer = 0
        Dim LW_SimeYmd As String
        Dim LW_CD As String
        Dim LW_autZeiOffKbn As String

        Try

            '採番方法＝手入力の場合、伝票Noの指定があるかの確認
            If (g_Saiban.SaibanHou_Sir = genmSaibanHou.Nyuryoku) Then
                '伝票Noの指定がない場合
                If (IsKoumokuSelected("DEN_NO") = False) Then
                    Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に伝票Noを指定してください。")
                    PO_blnErrFlg = True
                ElseIf (PO_newRow("DEN_NO").ToString.Trim = "") Then
                    Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、伝票Noを指定してください。")
                    PO_blnErrFlg = True
                End If
            End If

            '支払締日の妥当性及び前日以前等のエラー有無を確認する
            If (IsKoumokuSelected("SIME_YMD") = True) Then
                ' Both dates are compared as strings, character by character, which matches date
                ' order only when both hold digits of the same fixed width.
                If (PO_newRow("SIME_YMD").ToString() < PO_newRow("DEN_YMD").ToString()) Then
                    '支払締日が仕入日より前の場合
                    Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日には仕入日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If

                LW_SimeYmd = ""
                LW_GaiBun = ""
                ' A result of -100 means a mismatch with the supplier master and gets a fixed
                ' message. Any other nonzero result uses the message the call left in PO_ErrMsg,
                ' which is then cleared so it does not reach the caller of a function that still
                ' returns 0.
                LW_Sts = FK01_CheckSimeYmd(PO_newRow("SIME_YMD").ToString(), g_SimeYmdChkArgs, LW_SimeYmd, LW_GaiBun, PO_ErrMsg)
                If (LW_Sts <> 0) Then
                    If (LW_Sts = -100) Then
                        '締日が仕入先マスタに登録されている締日と異なっている場合
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日が仕入先マスタの登録と一致しません。")
                    Else
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                        PO_ErrMsg = ""
                    End If
                    PO_blnErrFlg = True
                End If
            End If

            '現掛区分と伝区コードの整合性のチェック
            Select Case CType(PO_newRow("GENKAKE_FL"), genmGenKakeFl)
                ' Each cash/credit type accepts only its own family of slip codes (11x, 12x, 13x)
                ' plus 190 and 191. Code 114 is accepted only under 掛. A GENKAKE_FL outside these
                ' three cases gets no check here.
                Case genmGenKakeFl.Kake
                    '【掛】の場合
                    Select Case PO_newRow("DENKU_CD").ToString
                        Case "110", "112", "113", "111", "190", "191", "114"
                            'OK
                        Case Else
                            Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
                Case genmGenKakeFl.Cash
                    '【現金】の場合
                    LW_CD = PO_newRow("DENKU_CD").ToString
                    If (LW_CD <> "120" AndAlso LW_CD <> "122" AndAlso LW_CD <> "123" AndAlso LW_CD <> "121" AndAlso LW_CD <> "190" AndAlso LW_CD <> "191") Then
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                        PO_blnErrFlg = True
                    End If
                Case genmGenKakeFl.Mae
                    '【前払】の場合
                    LW_CD = PO_newRow("DENKU_CD").ToString
                    If ((LW_CD <> "130" AndAlso LW_CD <> "132" AndAlso LW_CD <> "133" AndAlso LW_CD <> "131") AndAlso (LW_CD <> "190" AndAlso LW_CD <> "191")) Then
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【前払】のため、伝区コード【" & PO_newRow("DENKU_CD").ToString & "】は指定できません。")
                        PO_blnErrFlg = True
                    End If
            End Select

            '商品コードの有無確認
            If (PO_newRow("HIN_CD").ToString = "") Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "190", "191"
                        '　伝票区分が190,191の場合はエラーとせずスルー
                    Case Else
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If


            ' Code 114 must use a product flagged as overhead, and every other code must not. A
            ' negative HinLstIdx skips this check, as it does the lot and warehouse checks below.
            Select Case PO_newRow("DENKU_CD").ToString
                Case "114"
                    '　伝票区分が114の場合、諸経費商品のみ指定可
                    If (CInt(PO_newRow("HinLstIdx")) >= 0) Then

                        If (g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL <> CLng(genmSyokeihiFl.syokeihi_on)) Then
                            '諸経費商品ではない場合
                            Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費の場合は諸経費の商品を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Else
                    '　諸経費商品ではできない場合
                    If (CInt(PO_newRow("HinLstIdx")) >= 0) Then
                        If (g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = CLng(genmSyokeihiFl.syokeihi_on)) Then
                            '諸経費商品の場合
                            Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費ではない場合、諸経費の商品は指定できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

            End Select

            'ロット商品関連のチェック
            If (CInt(PO_newRow("HinLstIdx")) >= 0) Then
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.LOT_FL = genmLotFl.Lot Then
                    ' The lot branches are tried in order. Return codes 111/121/131 are rejected
                    ' outright. Any other code except 110/120/130 may not carry a LOT_NO.
                    ' 110/120/130 must carry one, so a lot product with, say, code 112 and an
                    ' empty LOT_NO passes.
                    If PO_newRow("DENKU_CD").ToString.Trim = "111" OrElse PO_newRow("DENKU_CD").ToString.Trim = "121" OrElse PO_newRow("DENKU_CD").ToString.Trim = "131" Then
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "インポートではロット商品の仕入返品は登録できません")
                        PO_blnErrFlg = True
                    ElseIf PO_newRow("DENKU_CD").ToString.Trim <> "110" AndAlso PO_newRow("DENKU_CD").ToString.Trim <> "120" AndAlso PO_newRow("DENKU_CD").ToString.Trim <> "130" AndAlso PO_newRow("LOT_NO").ToString.Trim <> "" Then
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "LOTNoの指定は伝区が仕入のみ可能です。値引などでLOTNoを指定することはできません")
                        PO_blnErrFlg = True
                    ElseIf PO_newRow("DENKU_CD").ToString.Trim = "110" OrElse PO_newRow("DENKU_CD").ToString.Trim = "120" OrElse PO_newRow("DENKU_CD").ToString.Trim = "130" Then
                        If (PO_newRow("LOT_NO").ToString.Trim = "") Then
                            Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "ロット商品は必ずLOTNoを指定してください")
                            PO_blnErrFlg = True
                        End If
                    End If
                End If
            End If

            '数量の有無の確認（伝票区分が190,191の場合はエラーとせずスルー）
            If (PO_newRow("SUR").ToString.Trim = "") Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "190", "191"
                        '　伝票区分が190,191の場合はエラーとせずスルー
                    Case Else
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '課税区分の妥当性チェック
            If (PO_newRow("KAZEI_CD").ToString.Trim = "") Then
                Select Case PO_newRow("DENKU_CD").ToString
                    Case "190", "191"
                        '　伝票区分が190,191の場合はエラーとせずスルー
                    Case Else
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select

            ElseIf (CInt(PO_newRow("KazeiLstIdx")) >= 0) Then
                '課税区分の分類（ZEIBUN）が【仕入=2】かどうかをチェック
                If (g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.ZEIBUN <> 2) Then
                    Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「仕入」の課税区分を指定してください。")
                    PO_blnErrFlg = True
                End If

                If (PO_newRow("DEN_YMD").ToString.Trim <> "") Then
                    '施工日より前の仕入日の場合、エラーとする
                    LW_autZeiOffKbn = g_KazeiLst(CInt(PO_newRow("KazeiLstIdx"))).KazeiMst.MinSEKOU
                    ' The purchase date is compared as a string against the tax code's MinSEKOU,
                    ' so a date earlier than the tax code's start is rejected.
                    If (PO_newRow("DEN_YMD").ToString.Trim < LW_autZeiOffKbn) Then
                        Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "指定した税区分の施工日(" & Com06_DayFmt(LW_autZeiOffKbn) & ")より仕入日が前のため登録できません。")
                        PO_blnErrFlg = True
                    End If
                End If

                '課税処理区分が名目の場合は控除を自動でセットする
                If Not CInt(PO_newRow("SirskLstIdx")) < 0 Then
                    ' When the supplier's tax processing flag is Nasi, the row's KAZEI_CD is
                    ' replaced with gunyHIKZI_SIR_CD. This runs after the ZEIBUN check, so the
                    ' replacement code is not validated here, and the change is made on the
                    ' caller's row.
                    If g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TAX_PROC_FL = genmTaxProcFl.Nasi Then
                        PO_newRow("KAZEI_CD") = gunyHIKZI_SIR_CD
                    End If
                End If
            End If

            '倉庫チェック
            Select Case PO_newRow("DENKU_CD").ToString
                ' Only these purchase and return codes require a warehouse for stock-managed
                ' products. For every other code, including 113, 123, 133, 114, 190 and 191,
                ' SOUKO_CD is blanked on the row.
                Case "110", "111", "112", "120", "121", "122", "130", "131", "132"
                    '仕入系伝区の場合

                    If (CInt(PO_newRow("HinLstIdx")) >= 0) Then
                        If (g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need) Then
                            If (PO_newRow("SOUKO_CD").ToString = "") Then
                                '在庫管理要の商品で倉庫が指定されていない場合

                                Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If

                Case Else
                    '上記伝区以外の場合
                    PO_newRow("SOUKO_CD") = ""

            End Select

            '外貨の場合は、外貨金額が必須
            If (PO_newRow("TUKA_CD").ToString <> "JPY") Then
                '外貨単価のチェック
                If IsKoumokuSelected("GAI_TANKA") Then
                    If CInt(PO_newRow("TukaLstIdx")) >= 0 Then
                        LW_Sts = CheckDecimalPointValue_TukaTanka(PO_newRow("GAI_TANKA").ToString.Trim, CInt(PO_newRow("TukaLstIdx")), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If LW_Sts <> 0 Then
                            PO_blnErrFlg = True
                            ' A -255 from the decimal check jumps past the success assignment, so
                            ' the function returns -255; other nonzero results only flag the row.
                            If LW_Sts = -255 Then
                                GoTo Final
                            End If
                        End If
                    End If
                End If
                If Not IsKoumokuSelected("GAI_KIN") Then
                    Call AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "外貨のデータをインポートする場合は外貨金額を指定してください。（日本円の金額はレートから自動算出されるため指定無効です）")
                    PO_blnErrFlg = True
                ElseIf CInt(PO_newRow("TukaLstIdx")) >= 0 Then
                    LW_Sts = CheckDecimalPointValue_TukaKin(PO_newRow("GAI_KIN").ToString.Trim, CInt(PO_newRow("TukaLstIdx")), PO_ImpErrLst, PI_Row, PO_ErrMsg)
                    If LW_Sts <> 0 Then
                        PO_blnErrFlg = True
                        If LW_Sts = -255 Then
                            GoTo Final
                        End If
                    End If
                End If
            End If


            '終了処理
            LC_Sts = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            ' The message gets the declaring type and method name of the current stack frame
            ' appended, and LC_Sts stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod.ReflectedType.ToString & vbCrLf & currentMethod.GetMethod.Name
        End Try
Final:
        Return LC_Sts

    End Function

    ''' <summary>
    ''' インポートファイルの内容からコンバートしたデータをリストに蓄積する。
    ''' </summary>
    Private Function MakeSirLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray() As String, ByVal PI_IsIncludeHeader As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim LC_Sts As Integer = -255
        Dim LW_Sts As Integer
        Dim LW_SirHd As CLS_D31_Sir.gtypSirHd = New CLS_D31_Sir.gtypSirHd
        Dim LW_SirBd As CLS_D31_Sir.gtypSirBd = New CLS_D31_Sir.gtypSirBd
        Dim LW_tmpImpKey As String = ""
        Dim LW_rono As Integer = 1
        Dim LW_dt As New DataTable
        Dim LW_IsErr_IkkatsuHantei As Boolean = False

        Try
            ' The header list is cleared first, so it holds only the slips built by this call.
            _purchaseHeaderList.Clear()
            PO_ErrMsg = ""

            ' Sorting by IMP_KEY makes all rows of one slip contiguous. The main loop depends on
            ' this to detect a new slip by comparing with the previous key, and ReadCnt depends on
            ' it to count each key once.
            Dim LW_Rows() As DataRow = _importDataSet.Tables("SirImp").Select(Nothing, "IMP_KEY ASC ") 'Sort条件（IMP_KEY順）
            Dim LW_tmpKey As String = ""

            'コピーして処理
            LW_dt = _importDataSet.Tables("SirImp").Clone
            For Each dr As DataRow In LW_Rows
                LW_dt.ImportRow(dr)
                If LW_tmpKey <> dr("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    LW_tmpKey = dr("IMP_KEY").ToString
                End If
            Next

            Call PI_frmSyori.ShowProgress(1, 0, LW_dt.Rows.Count)

            'for-1■全インポートデータ数分繰り返し
            For I As Integer = 0 To LW_dt.Rows.Count - 1


                ' Later rows of a slip that was already built or dumped are skipped, because
                ' LW_tmpImpKey holds its key. Rows of a slip that never set LW_tmpImpKey each
                ' enter this branch separately.
                If LW_dt.Rows(I)("IMP_KEY").ToString = LW_tmpImpKey Then
                    'do nothing
                Else
                    'for-1-1■すでに同じIMP_KEYの伝票のうちにエラーがある場合エラーリストに行を追加してNextで次のレコード

                    'インポートエラーがあったデータと同じimpkey
                    For k As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        ' A key already found in error only has this one row's text line copied
                        ' out. LW_tmpImpKey is not updated, so each following row of the same slip
                        ' is copied by its own pass.
                        If LW_dt.Rows(I)("IMP_KEY").ToString = m_ImpDataErrLst_Den(k).Imp_Key Then
                            If (PI_IsIncludeHeader = True) Then
                                If (m_ImpDataErrLst.Count = 0) Then
                                    Call AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                End If
                            End If

                            '該当データを出力
                            Call AddToImpErrLst(m_ImpDataErrLst, CInt(LW_dt.Rows(I)("RowIdxInTxtFile")), PO_sLineArray(CInt(LW_dt.Rows(I)("RowIdxInTxtFile")) - 1).ToString)
                            GoTo CONTINUE_I
                        End If
                    Next

                    ' Reset once per slip; it collects non-fatal errors from the closing-date,
                    ' detail and header steps below.
                    LW_IsErr_IkkatsuHantei = False

                    '締め日の再計算
                    If Not CInt(LW_dt.Rows(I)("SirskLstIdx")) < 0 Then
                        ' The supplier's closing date is recalculated once per slip, before the
                        ' header struct is filled from the slip's first row.
                        Call SetSihaSimeYmd(g_SirskLst(CInt(LW_dt.Rows(I)("SirskLstIdx"))).SirskMst)
                    End If

                    LW_Sts = SetSirStructForAdd(LW_dt.Rows(I), LW_SirHd, PO_ErrMsg)
                    If LW_Sts <> 0 Then
                        GoTo EXITPROC
                    End If

                    If LW_SirHd.SIME_YMD.Trim <> "" Then
                        If CInt(LW_dt.Rows(I)("SirskLstIdx")) >= 0 Then
                            ' A nonzero result from the closing-date registration marks the slip
                            ' as failed but does not stop processing.
                            LW_Sts = AddToSeiqSimChkLst(g_SirskLst(CInt(LW_dt.Rows(I)("SirskLstIdx"))).SirskMst, LW_SirHd.SIME_YMD, CInt(LW_dt.Rows(I)("RowIdxInTxtFile")), PO_ErrMsg)
                            If LW_Sts <> 0 Then
                                LW_IsErr_IkkatsuHantei = True
                            End If
                        End If
                    End If


                    '同じIMP_KEYの他の行にエラーがない
                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then

                        LW_tmpImpKey = LW_dt.Rows(I)("IMP_KEY").ToString
                        LW_rono = 1

                        ' Single quotes in the key are doubled so the DataTable filter expression
                        ' stays well formed.
                        Dim dr() As DataRow = LW_dt.Select("IMP_KEY = '" & LW_tmpImpKey.Replace("'", "''") & "'", "")
                        'for-2■仮にエラーがなければdsの伝票の行数分DetailByTekiyou, Detailは以下の通り作成してリストに追加
                        For II As Integer = 0 To dr.Length - 1

                            'リストに追加
                            Select Case dr(II)("DENKU_CD").ToString.Trim
                                Case "190", "191"
                                    LW_Sts = SetSirBdStructForAdd_Tekiyou(dr(II), LW_SirHd, LW_SirBd, LW_rono, PO_ErrMsg)
                                Case "112", "122", "132"
                                    LW_Sts = SetSirBdStructForAdd_Nebiki(dr(II), LW_SirHd, LW_SirBd, LW_rono, PO_ErrMsg)
                                Case "113", "133", "114"
                                    LW_Sts = SetSirBdStructForAdd_Keihi(dr(II), LW_SirHd, LW_SirBd, LW_rono, PO_ErrMsg)
                                Case Else
                                    LW_Sts = SetSirBdStructForAdd(dr(II), LW_SirHd, LW_SirBd, LW_rono, PO_ErrMsg)
                            End Select

                            ' -50 marks a row-level problem: the slip is flagged, but this detail
                            ' is still added and the loop goes on. Any other nonzero result ends
                            ' the method with -255.
                            If LW_Sts = -50 Then
                                LW_IsErr_IkkatsuHantei = True
                            ElseIf LW_Sts = 0 Then
                            Else
                                GoTo EXITPROC
                            End If

                            '課税処理フラグに応じたスライドでの単価はここでセットする
                            If LW_SirHd.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                ' A tax-inclusive slip's unit price is converted to its
                                ' tax-exclusive value, e.g. TANKA 1100 at ZEIRIT 10 gives 1100 ×
                                ' 100 / 110 = 1000. The result is then rounded to
                                ' gKetaTANKA_SYOSU_CALC places using the header's rounding flag.
                                LW_SirBd.TANKA_ZEIOFF = LW_SirBd.TANKA * 100 / (100 + LW_SirBd.ZEIRIT)
                                LW_SirBd.TANKA_ZEIOFF = COM07_RoundDecimal(LW_SirBd.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, LW_SirHd.TAX_HSU_FL, False)
                            Else
                                LW_SirBd.TANKA_ZEIOFF = LW_SirBd.TANKA
                            End If

                            LW_SirHd.Bd.Add(LW_SirBd)

                            ' Detail line numbers run 1, 2, 3…, so after the loop LW_rono is one
                            ' past the last line when passed to UpdateSirStruct.
                            LW_rono += 1
                        Next


                        '伝票ヘッダに値をセット

                        '仕入先マスタの締日からセット
                        If LW_IsErr_IkkatsuHantei = False Then
                            If Not CInt(LW_dt.Rows(I)("SirskLstIdx")) < 0 Then
                                ' A result of 15 is a recoverable failure. It is logged with its
                                ' message to m_ImpErrLst rather than m_ImpDataErrLst, and it marks
                                ' the slip; any other nonzero result ends the method with -255.
                                LW_Sts = UpdateSirStruct(LW_SirHd, g_SirskLst(CInt(LW_dt.Rows(I)("SirskLstIdx"))).SirskMst, LW_rono, PO_ErrMsg)
                                If LW_Sts <> 0 Then
                                    If LW_Sts = 15 Then
                                        AddToImpErrLst(m_ImpErrLst, CInt(LW_dt.Rows(I)("RowIdxInTxtFile")), PO_ErrMsg)
                                        LW_IsErr_IkkatsuHantei = True
                                    Else
                                        GoTo EXITPROC
                                    End If
                                End If
                            End If
                        End If


                        If LW_IsErr_IkkatsuHantei = True Then
                            ' Every row of the failed slip is found by scanning the whole table,
                            ' and its original text line is copied out. The slip is then skipped
                            ' without being added.
                            For KK As Integer = 0 To LW_dt.Rows.Count - 1
                                If LW_dt.Rows(KK)("IMP_KEY").ToString = LW_tmpImpKey Then
                                    If (PI_IsIncludeHeader = True) Then
                                        If (m_ImpDataErrLst.Count = 0) Then
                                            Call AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                        End If
                                    End If

                                    '該当データを出力
                                    Call AddToImpErrLst(m_ImpDataErrLst, CInt(LW_dt.Rows(KK)("RowIdxInTxtFile")), PO_sLineArray(CInt(LW_dt.Rows(KK)("RowIdxInTxtFile")) - 1).ToString)
                                End If
                            Next
                            GoTo CONTINUE_I

                            If m_ImpDataErrLst.Count <> 0 Then
                                If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                    GoTo CONTINUE_I
                                End If
                            End If

                        End If

                        ' Reached only when the slip has no marked error.
                        _purchaseHeaderList.Add(LW_SirHd)
                    End If
                End If

CONTINUE_I:
                ' Progress advances once per row, including skipped ones. DoEvents lets the form
                ' repaint and register a Cancel click, which ends processing with status 100.
                Call PI_frmSyori.ShowProgress(1, I + 1, LW_dt.Rows.Count)
                Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    LC_Sts = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo EXITPROC
                End If
            Next

            '終了処理
            LC_Sts = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod.ReflectedType.ToString & vbCrLf & currentMethod.GetMethod.Name
        End Try
EXITPROC:
        ' Returns 0 when every row was processed, 100 on cancel, and -255 on an exception or a
        ' fatal builder result.
        Return LC_Sts
    End Function
End Module
