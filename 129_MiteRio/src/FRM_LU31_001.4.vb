' Builds a per-customer ledger in the spread control: each balance row becomes its own sheet,
' filled with detail rows, per-document subtotals and a customer total. ShowData_S walks table 0
' of m_dsZan (balances) and, for each row, looks up that customer's rows in table 0 of m_ds
' (transactions) by SEQSK_CD. Rows can be filtered out using m_Joken. CalcAddDenKei adds each
' transaction into the shared m_denKei accumulator, which is moved into m_tokKei (CalcAddTokKei)
' before the total rows are written. Progress and cancel go through MDL_LU31_Main.m_frmSyori.
#Region " OPTION "

Option Strict On
Option Explicit On
#End Region

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

#Region " CONST "
    ''' <summary>
    ''' Header column index whose caption is rewritten at the top of every customer sheet, depending
    ''' on m_Joken.Bikou_Up.
    ''' </summary>
    Private Const C_DSN_COLS_KESINASI_ZANNASI As Integer = 13 '2022/06/09 id:2 add
#End Region

#Region "変数宣言"

    '2019/11/27_multi id:2 add_s
    '2019/11/27_multi id:2 add_e

#End Region

#Region "Private Method"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' データの設定を行う。
    ''' </summary>
    ''' <remarks></remarks>
    ''' <creater>2019/11/05</creater>
    ''' <changehistory></changehistory>
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ShowData_S() As Integer
        ' Any non-empty value here is shown in the Finally block. That covers exceptions, a failed
        ' sheet copy, messages from the AddRow calls and user cancel, so every abort path reports
        ' through this one variable.
        Dim strErrMsg As String = ""
        Dim dtKesiNasi As DataTable
        Dim rKesiNasi As DataRow
        Dim dtZanNasi As DataTable
        '2019/11/27_multi id:2 add_s
        Dim l_vwtSheet As FarPoint.Win.Spread.SheetView
        '2019/11/27_multi id:2 add_e

        ShowData_S = -255

        ' The result stays -255 unless the loop and the final sheet setup finish. Every Exit Try
        ' and every exception therefore return -255, and sheets already added stay in spdMain.
        Try
            dtKesiNasi = m_ds.Tables(0)
            dtZanNasi = m_dsZan.Tables(0)
            Dim l_sheetZan As FarPoint.Win.Spread.SheetView = Me.spdMain.ActiveSheet

            Dim l_strTokskCdKei As String = ""
            Dim l_strSeqskCdKei As String = ""
            Dim l_strTokskCdMei As String = ""
            Dim l_strSeqskCdMei As String = ""
            Dim l_strSirSeq As String = ""
            Dim l_strKesiYmd As String = ""
            Dim l_intGenKaKe As Integer = 0
            Dim l_flgSameRow As Boolean = False
            Dim l_flgAddRow As Boolean = False
            Dim l_decMiKesiKin As Decimal = 0
            Dim l_decKariMiKesiKin As Decimal = 0

            'Add by 2015/04/26
            Dim l_decUriZei As Decimal = 0
            Dim l_decUriZeiKomi As Decimal = 0
            Dim l_decGenZei As Decimal = 0
            Dim l_decGenZeikomi As Decimal = 0
            Dim l_decMaeZei As Decimal = 0
            Dim l_decMaeZeikomi As Decimal = 0
            'End Add by 2015/04/26

            Dim l_decZenKouSeiFurigae As Decimal = 0

            m_tokKei.TokskCd = "12345678901234567890"

            ' The progress maximum is the number of balance rows. CountUp below runs once per row,
            ' filtered rows included, so the bar always reaches the end.
            Call MDL_LU31_Main.m_frmSyori.SetBarValue(dtZanNasi.Rows.Count, 0, 0)

            For irZan As Integer = 0 To dtZanNasi.Rows.Count - 1
                rKesiNasi = Nothing
                ' Linear search for the first transaction row whose trimmed SEQSK_CD equals this
                ' balance row's code. The While loop later continues from that row only while the
                ' code stays the same, so it relies on each customer's transaction rows being
                ' contiguous in dtKesiNasi.
                For irKesiNasi As Integer = 0 To dtKesiNasi.Rows.Count - 1
                    'BugFix 2015/08/12
                    If Trim(CStr(dtZanNasi.Rows(irZan)("SEQSK_CD"))) = Trim(CStr(dtKesiNasi.Rows(irKesiNasi)("SEQSK_CD"))) Then
                        'BugFix 2015/08/12
                        rKesiNasi = dtKesiNasi.Rows(irKesiNasi)
                        Exit For
                    End If
                Next
                '2019/05/11 multi add_s
                '表示条件選択時の制御
                Select Case m_Joken.Taisyo
                    ' A skipped row jumps to jump2 before any sheet is created. Example: with
                    ' Jogai_Hassei0 set and no matching transaction, the row is skipped whatever
                    ' its balances are.
                    Case MDL_LU31_001.Taisyo.All   '全得意先
                        ' Each case reads a different set of balances: All uses both pairs,
                        ' Mae only the MAE_ pair, and the rest only START_ZAN and END_ZAN.
                        If (rKesiNasi Is Nothing AndAlso CStr(dtZanNasi.Rows(irZan)("SEQSK_CD")) <> CStr(dtZanNasi.Rows(irZan)("T_SEQSK_CD")) _
                            And CDec(dtZanNasi.Rows(irZan)("START_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("END_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_START_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_END_ZAN")) = 0) OrElse _
                           (m_Joken.Jogai_StartZan0 And CDec(dtZanNasi.Rows(irZan)("START_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_START_ZAN")) = 0) OrElse _
                           (m_Joken.Jogai_Hassei0 And rKesiNasi Is Nothing) OrElse _
                           (m_Joken.Jogai_EndZan0 And CDec(dtZanNasi.Rows(irZan)("END_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_END_ZAN")) = 0) Then
                            GoTo jump2
                        End If
                        ' Jogai_All0 drops a customer only when it has no transactions and all
                        ' four balances (START_ZAN, END_ZAN, MAE_START_ZAN, MAE_END_ZAN) are zero.
                        ' The trailing And terms are evaluated even when the first group is False.
                        If (m_Joken.Jogai_All0 AndAlso rKesiNasi Is Nothing AndAlso CDec(dtZanNasi.Rows(irZan)("START_ZAN")) = 0) And CDec(dtZanNasi.Rows(irZan)("END_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_START_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_END_ZAN")) = 0 Then
                            GoTo jump2
                        End If
                    Case MDL_LU31_001.Taisyo.Mae  '割戻調整なし
                        If (rKesiNasi Is Nothing AndAlso CStr(dtZanNasi.Rows(irZan)("SEQSK_CD")) <> CStr(dtZanNasi.Rows(irZan)("T_SEQSK_CD")) _
                            And CDec(dtZanNasi.Rows(irZan)("MAE_START_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("MAE_END_ZAN")) = 0) OrElse _
                           (m_Joken.Jogai_StartZan0 And CDec(dtZanNasi.Rows(irZan)("MAE_START_ZAN")) = 0) OrElse _
                           (m_Joken.Jogai_Hassei0 And rKesiNasi Is Nothing) OrElse _
                           (m_Joken.Jogai_EndZan0 And CDec(dtZanNasi.Rows(irZan)("MAE_END_ZAN")) = 0) Then
                            GoTo jump2
                        End If
                        If (m_Joken.Jogai_All0 AndAlso rKesiNasi Is Nothing AndAlso CDec(dtZanNasi.Rows(irZan)("MAE_START_ZAN")) = 0) And CDec(dtZanNasi.Rows(irZan)("MAE_END_ZAN")) = 0 Then
                            GoTo jump2
                        End If
                    ' Here the Jogai_All0 test is part of the same OrElse chain rather than a
                    ' separate If, with the same effect of jumping to jump2.
                    Case Else        'それ以外
                        If (rKesiNasi Is Nothing AndAlso CStr(dtZanNasi.Rows(irZan)("SEQSK_CD")) <> CStr(dtZanNasi.Rows(irZan)("T_SEQSK_CD")) _
                            And CDec(dtZanNasi.Rows(irZan)("START_ZAN")) = 0 And CDec(dtZanNasi.Rows(irZan)("END_ZAN")) = 0) OrElse _
                           (m_Joken.Jogai_StartZan0 And CDec(dtZanNasi.Rows(irZan)("START_ZAN")) = 0) OrElse _
                           (m_Joken.Jogai_Hassei0 And rKesiNasi Is Nothing) OrElse _
                           (m_Joken.Jogai_EndZan0 And CDec(dtZanNasi.Rows(irZan)("END_ZAN")) = 0) OrElse _
                           ((m_Joken.Jogai_All0 AndAlso rKesiNasi Is Nothing AndAlso CDec(dtZanNasi.Rows(irZan)("START_ZAN")) = 0) And CDec(dtZanNasi.Rows(irZan)("END_ZAN")) = 0) Then
                            GoTo jump2
                        End If
                End Select
                '2019/05/11 multi add_e
                '得意先計クリア
                m_tokKei.Initialize(False, dtZanNasi.Rows(irZan))    '2019/11/26_multi id:2 add

                'BugFix 2017/07/20 シートのコピーエラー対応
                l_vwtSheet = Nothing
                '↓ 2019/02/25 add
                l_vwtSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(Me.spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                ' Sheet 0 is the template. Each customer gets a deep copy made by serializing it
                ' to XML and loading it back. If the copy fails, the whole run stops with -255.
                If l_vwtSheet Is Nothing Then
                    strErrMsg = "シートのコピーに失敗しました"
                    Exit Try
                End If
                '↑ 2019/02/25 add
                '2019/11/27_multi id:2 add_s
                l_vwtSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_tokKei.KeiNm)
                l_vwtSheet.Visible = True
                spdMain.Sheets.Add(l_vwtSheet)
                '2019/11/27_multi id:2 add_e
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                ' The copy carries the template's rows, so they are cleared before this customer's
                ' rows are added.
                spdMain.ActiveSheet.RowCount = 0

                '納入先名２のタイトルを変更。
                If m_Joken.Bikou_Up = MDL_LU31_001.Bikou_Up_Hyo.Nounyusaki Then
                    ' Caption choice for column C_DSN_COLS_KESINASI_ZANNASI: the Nounyusaki option
                    ' gets one label, every other Bikou_Up value gets the combined code plus
                    ' short-name label.
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, C_DSN_COLS_KESINASI_ZANNASI).Text = "納入先名1"      '2022/06/09 id:2 変更
                Else
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, C_DSN_COLS_KESINASI_ZANNASI).Text = "得意先コード + 得意先略名"
                End If

                '2019/05/12 add_s
                If chkUriKake.Checked = False AndAlso chkMaeUke.Checked = True Then
                    ' Column 11 header rows follow the check boxes. Only chkMaeUke checked blanks
                    ' header row 1. Only chkUriKake checked blanks header row 0. Both checked, or
                    ' chkGenkin unchecked, sets both captions. With neither box checked and
                    ' chkGenkin checked, the template text is left as is.
                    spdMain.ActiveSheet.ColumnHeader.Cells(1, 11).Text = " "
                ElseIf chkUriKake.Checked = True AndAlso chkMaeUke.Checked = False Then
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, 11).Text = " "
                ElseIf chkUriKake.Checked = True OrElse chkMaeUke.Checked = True OrElse chkGenkin.Checked = False Then
                    spdMain.ActiveSheet.ColumnHeader.Cells(1, 11).Text = "売掛残高"
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, 11).Text = "前受残高"
                End If
                '2019/05/12 add_e

                '2019/11/26_multi id:2 add_s
                If AddRowKurikosi(strErrMsg) < 0 Then
                    Exit Try
                End If
                '2019/11/26_multi id:2 add_e
                If rKesiNasi Is Nothing Then
                    ' A customer with no transactions gets a zeroed m_denKei. The flow still
                    ' reaches CalcAddTokKei and the customer total, so its sheet holds only the
                    ' carried-forward and total rows.
                    m_denKei.Initialize(True)    '2019/11/26_multi id:2 add
                Else
                    '2019/11/26_multi id:2 add_s
                    m_denKei.Initialize(True, rKesiNasi, m_tokKei.UriStartZan, m_tokKei.MaeStartZan)
                    Dim start As Integer = dtKesiNasi.Rows.IndexOf(rKesiNasi)
                    Dim l_iRow As Integer = start
                    ' The previous key starts at (0, 0). A first row whose DATA_TYPE and DATA_NO
                    ' are both 0 therefore takes the same-document branch below instead of the
                    ' new-document branch.
                    Dim l_dataType As Integer = 0
                    Dim l_dataNo As Integer = 0
                    While dtKesiNasi.Rows.Count > l_iRow AndAlso m_tokKei.SeqskCd = Trim(CStr(dtKesiNasi.Rows(l_iRow)("SEQSK_CD")))

                        ' Same DATA_TYPE and DATA_NO as the previous row means another line of the
                        ' same document. In Denpyo mode it is only accumulated. Otherwise it also
                        ' gets a detail row. Either way it reaches CalcAddDenKei at jump.
                        If l_dataType = CInt(dtKesiNasi.Rows(l_iRow)("DATA_TYPE")) And l_dataNo = CInt(dtKesiNasi.Rows(l_iRow)("DATA_NO")) Then
                            If m_Joken.DenKei = MDL_LU31_001.DenpyoKei.Denpyo Then
                                GoTo jump                           '伝票計の場合は明細を表示せず集計のみ行う
                            End If
                            If AddRowMeisai(dtKesiNasi.Rows(l_iRow), strErrMsg) < 0 Then
                                Exit Try
                            End If
                            '2019/12/16_multi id:2 add_s
                            GoTo jump
                            '2019/12/16_multi id:2 add_e
                        End If
                        '2019/12/16_multi id:2 add_s
                        '現在、読込中の伝票キーと最後の伝票キーが異なる場合
                        If l_iRow <> start Then
                            ' New document key, and not the first row: the finished document's
                            ' subtotal (skipped in Meisai mode) and its transfer into m_tokKei
                            ' both read m_denKei. That is why they run before m_denKei is
                            ' re-seeded with the running balances m_tokKei.UriCurrentZan and
                            ' MaeCurrentZan.
                            If m_Joken.DenKei <> MDL_LU31_001.DenpyoKei.Meisai Then  '明細計以外の場合
                                If AddRowKei(False, strErrMsg) < 0 Then   '枝番計の場合は、伝票計を表示させる。
                                    Exit Try
                                End If
                            End If
                            CalcAddTokKei() '得意先計へ加算
                            'ここで初期化
                            m_denKei.Initialize(True, dtKesiNasi.Rows(l_iRow), m_tokKei.UriCurrentZan, m_tokKei.MaeCurrentZan)
                        End If
                        '2019/12/16_multi id:2 add_e
                        If m_Joken.DenKei <> MDL_LU31_001.DenpyoKei.Denpyo Then  '伝票計以外の場合
                            ' The first row of a document gets a detail row in every mode except
                            ' Denpyo, where only subtotals are shown.
                            If AddRowMeisai(dtKesiNasi.Rows(l_iRow), strErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If

                        '1行表示時に各々計算する
jump:                   '↓2022/06/03_id:1_modify_ここを計だけでなく明細用と共用にする
                        ' Both branches of the loop land here, so every transaction row of the
                        ' customer is added into m_denKei exactly once.
                        CalcAddDenKei(dtKesiNasi.Rows(l_iRow))
                        '↑2022/06/03_id:1_modify_ここを計だけでなく明細用と共用にする
                        l_dataType = CInt(dtKesiNasi.Rows(l_iRow)("DATA_TYPE"))
                        ' The key is remembered so the next row can tell whether it continues this
                        ' document.
                        l_dataNo = CInt(dtKesiNasi.Rows(l_iRow)("DATA_NO"))
                        l_iRow = l_iRow + 1

                    End While
                    ' The last document has no following key change, so its subtotal is written
                    ' after the loop.
                    If m_Joken.DenKei <> MDL_LU31_001.DenpyoKei.Meisai Then  '明細計以外の場合
                        If AddRowKei(False, strErrMsg) < 0 Then   '枝番計の場合は、伝票計を表示させる。
                            Exit Try
                        End If
                    End If

                End If

                ' The last document is moved into the customer totals before the customer total
                ' row (AddRowKei True) is written.
                CalcAddTokKei()     '得意先計へ加算
                If AddRowKei(True, strErrMsg) < 0 Then
                    Exit Try
                End If
' Filtered customers land here: no sheet, no totals, only the progress step and the cancel check.
jump2:          '得意先計へ加算しない場合はここにジャンプ

                Call MDL_LU31_Main.m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and register a cancel click. Cancel is
                ' therefore noticed only between customers.
                Application.DoEvents()

                If MDL_LU31_Main.m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            For i As Integer = 0 To spdMain.Sheets.Count - 1            '2022/06/09 id:2 add
                ' Every sheet, the hidden template included, keeps its last two rows frozen at the
                ' bottom.
                spdMain.Sheets(i).FrozenTrailingRowCount = 2            '2022/06/09 id:2 add
            Next                                                        '2022/06/09 id:2 add

            '2022/06/09 id:2 add_s
            spdMain.Sheets(0).Visible = False   '2023/01/04 id:3 フィルタ用シートの削除
            ' The template at index 0 is hidden. When at least one customer sheet exists, the
            ' first customer sheet is shown instead.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheetIndex = 1
            End If
            '2022/06/09 id:2 add_e

            ShowData_S = 0

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim tsf As StackFrame = ST.GetFrame(0)
            Dim tmi As System.Reflection.MemberInfo = tsf.GetMethod
            ' A StackTrace built here has this method at frame 0, so the message names this class
            ' and ShowData_S after the exception text.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & tmi.ReflectedType.ToString() & vbCrLf & tmi.Name
        Finally
            ' The single message box for every failure or cancel path. The return value is still
            ' -255 in all those cases.
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '2019/11/27_multi id:2 add_s
    Private Sub CalcAddDenKei(ByRef PI_Row As DataRow)
        ' Adds one transaction row into m_denKei. GENKAKE_FL chooses the credit (Uri*), advance
        ' (Mae*) or cash (Gen*) totals, and URIK_FUGO or MUKE_FUGO gives the sign. The
        ' settlement-date fields at the end are updated for every row.
        If CInt(PI_Row("GENKAKE_FL")) = FKDef.genmGenKakeFl.Kake Then
            ' A credit row whose URIK_FUGO is neither Plus nor Minus changes none of the Uri
            ' totals, but it still updates KesiYmd below.
            If CInt(PI_Row("URIK_FUGO")) = FKDef.genmKasanFugo.Plus Then
                m_denKei.UriKin = m_denKei.UriKin + CDec(PI_Row("URI_KIN"))
                m_denKei.UriZeiOff = m_denKei.UriZeiOff + CDec(PI_Row("URI_ZEIOFF"))
                ' With DenUti, URI_KIN is taken as already tax-inclusive. Otherwise the
                ' tax-inclusive amount is built as net plus tax. Example: URI_ZEIOFF 1000 and
                ' URI_ZEI 100 add 1100 to UriZeikomi.
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.UriZei = m_denKei.UriZei + CDec(PI_Row("URI_ZEI"))
                    m_denKei.UriZeikomi = m_denKei.UriZeikomi + CDec(PI_Row("URI_KIN"))
                Else
                    ' Under Denpyo the tax comes from URI_IKKATUZEI instead of URI_ZEI.
                    If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                        m_denKei.UriZei = m_denKei.UriZei + CDec(PI_Row("URI_IKKATUZEI"))
                        m_denKei.UriZeikomi = m_denKei.UriZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_IKKATUZEI")))
                    Else
                        m_denKei.UriZei = m_denKei.UriZei + CDec(PI_Row("URI_ZEI"))
                        m_denKei.UriZeikomi = m_denKei.UriZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_ZEI")))
                    End If
                End If
                ' The unsettled amount grows by KESI_TAISYO minus KESI_KIN. Example: 1100 due with
                ' 600 settled adds 500.
                m_denKei.MiKesiKin = m_denKei.MiKesiKin + (CDec(PI_Row("KESI_TAISYO")) - CDec(PI_Row("KESI_KIN")))
                m_denKei.UriNykKin = m_denKei.UriNykKin + CDec(PI_Row("NYK_KIN"))
            ElseIf CInt(PI_Row("URIK_FUGO")) = FKDef.genmKasanFugo.Minus Then
                m_denKei.UriKin = m_denKei.UriKin - CDec(PI_Row("URI_KIN"))
                m_denKei.UriZeiOff = m_denKei.UriZeiOff - CDec(PI_Row("URI_ZEIOFF"))
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.UriZei = m_denKei.UriZei - CDec(PI_Row("URI_ZEI"))
                    m_denKei.UriZeikomi = m_denKei.UriZeikomi - CDec(PI_Row("URI_KIN"))
                Else
                    If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                        m_denKei.UriZei = m_denKei.UriZei - CDec(PI_Row("URI_IKKATUZEI"))
                        m_denKei.UriZeikomi = m_denKei.UriZeikomi - (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_IKKATUZEI")))
                    Else
                        m_denKei.UriZei = m_denKei.UriZei - CDec(PI_Row("URI_ZEI"))
                        m_denKei.UriZeikomi = m_denKei.UriZeikomi - (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_ZEI")))
                    End If
                End If
                m_denKei.MiKesiKin = m_denKei.MiKesiKin - (CDec(PI_Row("KESI_TAISYO")) - CDec(PI_Row("KESI_KIN"))) 'UPD 2012/05/01
                ' Only Minus credit rows look at NYUDEN_SYU_FL. MaeFuri payments reduce
                ' MaeFuriNykKin, and all other payments reduce UriNykKin. Plus rows always add to
                ' UriNykKin.
                If CInt(PI_Row("NYUDEN_SYU_FL")) = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                    m_denKei.MaeFuriNykKin = m_denKei.MaeFuriNykKin - CDec(PI_Row("NYK_KIN"))
                Else
                    m_denKei.UriNykKin = m_denKei.UriNykKin - CDec(PI_Row("NYK_KIN"))
                End If
            End If
        ElseIf CInt(PI_Row("GENKAKE_FL")) = FKDef.genmGenKakeFl.Mae Then '前受金の場合
            If CInt(PI_Row("MUKE_FUGO")) = FKDef.genmKasanFugo.Plus Then
                m_denKei.MaeKin = m_denKei.MaeKin + CDec(PI_Row("URI_KIN"))
                m_denKei.MaeZeiOff = m_denKei.MaeZeiOff + CDec(PI_Row("URI_ZEIOFF"))

                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.MaeZei = m_denKei.MaeZei + CDec(PI_Row("URI_ZEI"))
                    m_denKei.MaeZeikomi = m_denKei.MaeZeikomi + CDec(PI_Row("URI_KIN"))
                Else
                    If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                        m_denKei.MaeZei = m_denKei.MaeZei + CDec(PI_Row("URI_IKKATUZEI"))
                        m_denKei.MaeZeikomi = m_denKei.MaeZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_IKKATUZEI")))
                    Else
                        m_denKei.MaeZei = m_denKei.MaeZei + CDec(PI_Row("URI_ZEI"))
                        m_denKei.MaeZeikomi = m_denKei.MaeZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_ZEI")))
                    End If
                End If
                m_denKei.MaeNykKin = m_denKei.MaeNykKin + CDec(PI_Row("NYK_KIN"))

            ElseIf CInt(PI_Row("MUKE_FUGO")) = FKDef.genmKasanFugo.Minus Or CInt(PI_Row("MUKE_FUGO")) = FKDef.genmKasanFugo.Nasi Then
                m_denKei.MaeKin = m_denKei.MaeKin - (CDec(PI_Row("URI_KIN")) * -1)
                m_denKei.MaeZeiOff = m_denKei.MaeZeiOff - (CDec(PI_Row("URI_ZEIOFF")) * -1)

                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.MaeZei = m_denKei.MaeZei + CDec(PI_Row("URI_ZEI"))
                    m_denKei.MaeZeikomi = m_denKei.MaeZeikomi + CDec(PI_Row("URI_KIN"))
                Else
                    If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                        m_denKei.MaeZei = m_denKei.MaeZei + CDec(PI_Row("URI_IKKATUZEI"))
                        m_denKei.MaeZeikomi = m_denKei.MaeZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_IKKATUZEI")))
                    Else
                        m_denKei.MaeZei = m_denKei.MaeZei + CDec(PI_Row("URI_ZEI"))
                        m_denKei.MaeZeikomi = m_denKei.MaeZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_ZEI")))
                    End If
                End If

                m_denKei.MaeNykKin = m_denKei.MaeNykKin + (CDec(PI_Row("NYK_KIN")) * -1)

            End If
        Else  '現金伝票の場合
            ' Any GENKAKE_FL other than credit or advance is summed as cash, and no sign field is
            ' checked.
            m_denKei.GenKin = m_denKei.GenKin + CDec(PI_Row("URI_KIN"))
            m_denKei.GenZeiOff = m_denKei.GenZeiOff + CDec(PI_Row("URI_ZEIOFF"))

            If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                m_denKei.GenZei = m_denKei.GenZei + CDec(PI_Row("URI_ZEI"))
                m_denKei.GenZeikomi = m_denKei.GenZeikomi + CDec(PI_Row("URI_KIN"))
            Else
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                    m_denKei.GenZei = m_denKei.GenZei + CDec(PI_Row("URI_IKKATUZEI"))
                    m_denKei.GenZeikomi = m_denKei.GenZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_IKKATUZEI")))
                Else
                    m_denKei.GenZei = m_denKei.GenZei + CDec(PI_Row("URI_ZEI"))
                    m_denKei.GenZeikomi = m_denKei.GenZeikomi + (CDec(PI_Row("URI_ZEIOFF")) + CDec(PI_Row("URI_ZEI")))
                End If
            End If
        End If

        ' KesiYmd keeps the greatest MAX_KESI_YMD seen, by string comparison. This orders dates
        ' correctly only if the strings share a fixed-width, sortable layout.
        If CStr(PI_Row("MAX_KESI_YMD")) > m_denKei.KesiYmd Then
            m_denKei.KesiYmd = CStr(PI_Row("MAX_KESI_YMD"))
        End If

        ' A non-blank MIN_KESI_YMD that differs from the current KesiYmd marks the document as
        ' having other settlement dates. Nothing in this method sets the flag back to False.
        If CStr(PI_Row("MIN_KESI_YMD")).Trim <> "" AndAlso m_denKei.KesiYmd.Trim <> CStr(PI_Row("MIN_KESI_YMD")).Trim Then
            m_denKei.ExistOtherKesiYmd = True
        End If
    End Sub
    '2019/11/27_multi id:2 add_e
#End Region

End Class
