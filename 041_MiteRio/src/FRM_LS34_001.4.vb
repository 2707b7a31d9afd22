' Builds a payables ledger view in the spreadsheet control, one sheet per supplier balance row
' that passes the filters. ShowData_S pairs each row of m_dsZan with the detail rows of the same
' supplier in m_ds. It copies template sheet 0 and writes a carry-forward row, detail rows, slip
' totals and a supplier total. CalcAddDenKei adds each detail row into m_denKei, and CalcAddSirKei
' rolls that slip total into m_sirKei, so m_sirKei is reset per supplier and m_denKei per slip.
' Double-clicking a row pair starts the purchase-entry or payment-entry program for that slip,
' then waits on ReadPgHandle until it registers.
Imports MiteRio.MDL_LS34_Main
Imports MiteRio.MDL_LS34_001
Imports GrapeCity.Spreadsheet.Data
Imports System.Runtime.InteropServices

Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns -255 on any failure or cancel and 0 only after every balance row is processed; any
    ''' message set in wkMsgErr is shown once by the Finally block.
    ''' </summary>
    Private Function ShowData_S() As Integer
        Dim wkMsgErr As String = ""
        ShowData_S = -255
        Try
            ' Only the first table of each dataset is read: dtJorgn holds detail rows and dtZan
            ' holds one balance row per supplier.
            Dim dtJorgn As DataTable = m_ds.Tables(0)
            Dim dtZan As DataTable = m_dsZan.Tables(0)
            With spdMain.ActiveSheet

                'スプレッド表示
                'ロジック① ▲ＤＳ読み込みのＤＳに仕入先コードブレイク１、２の２種類があるが、
                'ブレイク１、２を判別するためのキーを持っていないため、とりあえず毎回
                '仕入先コードブレイク１を出力して見て、同時にブレイク１、２にデータが表示される場合
                '　（＝該当期間残のある同一仕入先コードデータ）には処理を書くことにする。

                '①の処理

                '②で残でてる元帳マスタブレイクのうち該当期間に発生のあったとき、③を見ないで次の該当発生データを
                '探しに行く。
                '該当するかしないかの判断は、③のスキップ条件②と同じ内容なため、③の判定と同時に行った方がいい。

                '②の処理
                m_sirKei.SirskCd = "12345678901234567890"

                ' The progress maximum is the number of balance rows, and CountUp at the end of
                ' the loop advances it once per row, including skipped rows.
                m_frmSyori.SetBarValue(dtZan.Rows.Count, 0, 0)
                For ZanIdx As Integer = 0 To dtZan.Rows.Count - 1
                    Dim dr As DataRow = Nothing

                    'この条件で一致するdrがないときは、発生がない（消し残のみ）
                    For SyoriIdx As Integer = 0 To dtJorgn.Rows.Count - 1
                        ' Linear search for the first detail row of this supplier. The loop below
                        ' starts there and stops at the first different supplier code, so dtJorgn
                        ' must keep each supplier's rows contiguous. If no row matches, dr stays
                        ' Nothing and the supplier has only balances.
                        If Trim(dtZan.Rows(ZanIdx)("SIHSK_CD")) = Trim(dtJorgn.Rows(SyoriIdx)("SIHSK_CD")) Then
                            dr = dtJorgn.Rows(SyoriIdx)
                            Exit For
                        End If
                    Next
                    '②で、残があるが該当期間に発生がない場合はスキップ。
                    If Not ((dr Is Nothing AndAlso CStr(dtZan.Rows(ZanIdx)("SIHSK_CD")) <> CStr(dtZan.Rows(ZanIdx)("T_SIHSK_CD"))) _
                        And CDec(dtZan.Rows(ZanIdx)("MIHA_START_ZAN")) = 0 And CDec(dtZan.Rows(ZanIdx)("MIHA_END_ZAN")) = 0) _
                        AndAlso Not (m_Joken.Jogai_StartZan0 And CDec(dtZan.Rows(ZanIdx)("MIHA_START_ZAN")) = 0) _
                        AndAlso Not (m_Joken.Jogai_Hassei0 And dr Is Nothing) _
                        AndAlso Not (m_Joken.Jogai_EndZan0 And CDec(dtZan.Rows(ZanIdx)("MIHA_END_ZAN")) = 0) Then
                        '***追加***(2009/08/31)
                        If Not ((m_Joken.Jogai_All0 AndAlso dr Is Nothing AndAlso CDec(dtZan.Rows(ZanIdx)("MIHA_START_ZAN")) = 0) _
                            And CDec(dtZan.Rows(ZanIdx)("MIHA_END_ZAN")) = 0) Then
                            '***追加***(2009/08/31)
                            m_sirKei.Initialize(False, dtZan.Rows(ZanIdx), 0)

                            ' Reached only for balance rows that pass the filters. A row is
                            ' dropped when it has no detail rows, its SIHSK_CD differs from
                            ' T_SIHSK_CD, and both balances are zero. It is also dropped by the
                            ' Jogai options: zero start balance, no detail rows, zero end balance,
                            ' or all zero.
                            Dim sheet As FarPoint.Win.Spread.SheetView = Nothing
                            'シートコピー
                            sheet = CType(FarPoint.Win.Serializer.LoadObjectXml( _
                            GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)

                            ' Serializing sheet 0 to XML and loading it back gives a separate
                            ' SheetView with the template layout; if that fails, the method stops
                            ' with -255.
                            If sheet Is Nothing Then
                                wkMsgErr = "シートのコピーに失敗しました"
                                Exit Function
                            End If
                            ' The sheet name comes from m_sirKei.KeiNm, passed through
                            ' SpdComm.CheckSameSheetNm together with the sheets already in
                            ' spdMain.
                            sheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_sirKei.KeiNm, False, 0)
                            sheet.Visible = True
                            spdMain.Sheets.Add(sheet)
                            ' The copy becomes the active sheet before its rows are cleared. The
                            ' With block above still refers to the sheet that was active when it
                            ' began, because With evaluates its target once.
                            spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                            '埋め込んでいたデータをクリア
                            spdMain.ActiveSheet.RowCount = 0

                            ' The header of column 12 follows the Bikou_Up option: direct-delivery
                            ' name, or supplier code plus short name.
                            If m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki Then
                                spdMain.ActiveSheet.ColumnHeader.Cells(0, 12).Text = "直送先名1"
                            Else
                                spdMain.ActiveSheet.ColumnHeader.Cells(0, 12).Text = "仕入先コード + 仕入先略名"
                            End If

                            spdMain.ActiveSheet.Columns(1, 11).Visible = True

                            ' The carry-forward row is always the first row of the supplier sheet.
                            If AddRowKurikosi(wkMsgErr) < 0 Then
                                Exit Function
                            End If

                            ' With no detail rows, the slip accumulator is initialized empty. The
                            ' supplier then gets only the carry-forward row and the supplier total
                            ' row.
                            If dr Is Nothing Then
                                m_denKei.Initialize(True, Nothing, 0)
                            Else
                                ' The first slip starts from the supplier's start balance; later
                                ' slips start from MihaCurrentZan as updated by CalcAddSirKei.
                                m_denKei.Initialize(True, dr, m_sirKei.MihaStartZan)
                                Dim intjorIdx As Integer = dtJorgn.Rows.IndexOf(dr)
                                ' DataType and DataNo start at 0. The first row therefore counts
                                ' as a new slip unless both its DATA_TYPE and DATA_NO are 0.
                                Dim rowIdx As Integer = intjorIdx
                                Dim DataType As Integer = 0
                                Dim DataNo As Integer = 0

                                ' Walks forward while rows belong to the current supplier. Rows
                                ' are grouped into slips by consecutive equal DATA_TYPE and
                                ' DATA_NO pairs.
                                Do While dtJorgn.Rows.Count > rowIdx AndAlso m_sirKei.SirskCd = Trim(dtJorgn.Rows(rowIdx)("SIHSK_CD"))
                                    ' A row with the same key as the previous row continues the
                                    ' slip and skips the slip-break block. In slip-only mode no
                                    ' detail row is written, but the amounts are still added at
                                    ' NextLoop.
                                    If DataType = CInt(dtJorgn.Rows(rowIdx)("DATA_TYPE")) And DataNo = CInt(dtJorgn.Rows(rowIdx)("DATA_NO")) Then
                                        If m_Joken.DenKei = DenpyoKei.Denpyo Then
                                            GoTo NextLoop
                                        End If
                                        If AddRowMeisai(dtJorgn.Rows(rowIdx), wkMsgErr) < 0 Then
                                            Exit Function
                                        End If
                                        GoTo NextLoop
                                    End If

                                    'データNo．が変わったら、伝票計を計上
                                    If rowIdx <> intjorIdx Then
                                        ' Slip break. For keys (1,100), (1,100), (1,101), the
                                        ' third row writes the total for slip 100 unless the mode
                                        ' is detail-only. It then rolls that total into m_sirKei
                                        ' and starts slip 101 from the updated balance.
                                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                            If AddRowKei(False, wkMsgErr) < 0 Then
                                                Exit Function
                                            End If
                                        End If
                                        'データ区分が１（買掛）の時は、仕入先計の残計算を行う。
                                        CalcAddSirKei()
                                        '新しいデータの項目を初期化
                                        m_denKei.Initialize(True, dtJorgn.Rows(rowIdx), m_sirKei.MihaCurrentZan)
                                    End If

                                    '明細を追加
                                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                        ' Detail rows are written in detail-only and mixed modes;
                                        ' slip-only mode writes totals only.
                                        If AddRowMeisai(dtJorgn.Rows(rowIdx), wkMsgErr) < 0 Then
                                            Exit Function
                                        End If
                                    End If

' Every row of the supplier reaches this point, so each row is added to m_denKei exactly once. Its
' key is then remembered for the break test on the next row.
NextLoop:
                                    '伝票計を計算
                                    CalcAddDenKei(dtJorgn.Rows(rowIdx))
                                    DataType = dtJorgn.Rows(rowIdx)("DATA_TYPE")
                                    DataNo = dtJorgn.Rows(rowIdx)("DATA_NO")
                                    rowIdx += 1

                                Loop

                                ' The break test runs only when the next row arrives, so the last
                                ' slip's total is written here, after the loop.
                                If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                    '最後のデータの伝票計を計上
                                    If AddRowKei(False, wkMsgErr) < 0 Then
                                        Exit Function
                                    End If
                                End If
                            End If
                            'データ区分が１（買掛）の時は、サンプルレイアウト(2)の様に、
                            '仕入先計区分１を出力し、仕入先計の残計算を行う。
                            'また末尾は３（消し残）のはずなので、サンプルレイアウト(4)の様に、
                            '入力値なしで仕入先計区分３を計上。
                            CalcAddSirKei()
                            ' AddRowKei(True) writes the supplier total row after the last slip
                            ' has been rolled into m_sirKei.
                            If AddRowKei(True, wkMsgErr) < 0 Then
                                Exit Function
                            End If
                        End If
                    End If
                    ' DoEvents lets the progress form handle a Cancel click between suppliers.
                    ' After a cancel, the sheets already added remain and the method returns -255.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        wkMsgErr = "処理を中止しました。"
                        Exit Function
                    End If
                Next
            End With
            ' Runs over every sheet, the template included, so each keeps its last two rows fixed
            ' while scrolling.
            For SheetIdx As Integer = 0 To spdMain.Sheets.Count - 1
                spdMain.Sheets(SheetIdx).FrozenTrailingRowCount = 2
            Next
            ' When at least one supplier sheet was added, the template is hidden and the first
            ' supplier sheet is shown; otherwise sheet 0 stays visible.
            If spdMain.Sheets.Count > 1 Then
                spdMain.Sheets(0).Visible = False
                spdMain.ActiveSheetIndex = 1
            End If
            ShowData_S = 0
            Exit Function
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and the method.
            Dim st As StackFrame = New StackTrace().GetFrame(0) '呼び出し元取得
            wkMsgErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Function
        Finally
            If (wkMsgErr <> "") Then
                MessageBox.Show(wkMsgErr, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds one detail row into m_denKei. KAIK_FUGO = 1 adds the amounts, -1 subtracts them, and
    ''' any other value changes no amount but still updates the reconciliation dates below.
    ''' </summary>
    Private Sub CalcAddDenKei(ByRef PI_Row As DataRow)
        If CInt(PI_Row("KAIK_FUGO")) = 1 Then
            m_denKei.SirKin += CDec(PI_Row("SIR_KIN"))
            m_denKei.SirZeiOff += CDec(PI_Row("SIR_ZEIOFF"))
            ' For DenUti, SIR_KIN is taken as the tax-included amount. Otherwise the tax-included
            ' amount is SIR_ZEIOFF plus the tax chosen by ZeiSyutuHou. For example, with Denpyo,
            ' SIR_ZEIOFF 1000 and SIR_IKKATUZEI 100 add 1100 to SirZeikomi.
            If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                m_denKei.SirZei += CDec(PI_Row("SIR_ZEI"))
                m_denKei.SirZeikomi += CDec(PI_Row("SIR_KIN"))
            Else
                '税処理区分を解読
                Select Case m_Joken.ZeiSyutuHou
                    Case genmZeiSansyutu.Denpyo
                        m_denKei.SirZei += CDec(PI_Row("SIR_IKKATUZEI"))
                        m_denKei.SirZeikomi += CDec(PI_Row("SIR_ZEIOFF")) + CDec(PI_Row("SIR_IKKATUZEI"))
                    Case Else
                        m_denKei.SirZei += CDec(PI_Row("SIR_ZEI"))
                        m_denKei.SirZeikomi += CDec(PI_Row("SIR_ZEIOFF")) + CDec(PI_Row("SIR_ZEI"))
                End Select
            End If
            ' The unreconciled part is KESI_TAISYO minus KESI_KIN; a target of 500 with 300
            ' reconciled adds 200.
            m_denKei.MiKesiKin += CDec(PI_Row("KESI_TAISYO")) - CDec(PI_Row("KESI_KIN"))
            m_denKei.KaiShaKin += CDec(PI_Row("SHA_KIN"))
        ElseIf CInt(PI_Row("KAIK_FUGO")) = -1 Then
            m_denKei.SirKin -= CDec(PI_Row("SIR_KIN"))
            m_denKei.SirZeiOff -= CDec(PI_Row("SIR_ZEIOFF"))
            If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                m_denKei.SirZei -= CDec(PI_Row("SIR_ZEI"))
                m_denKei.SirZeikomi -= CDec(PI_Row("SIR_KIN"))
            Else
                '税処理区分を解読
                Select Case m_Joken.ZeiSyutuHou
                    Case genmZeiSansyutu.Denpyo
                        m_denKei.SirZei -= CDec(PI_Row("SIR_IKKATUZEI"))
                        m_denKei.SirZeikomi -= CDec(PI_Row("SIR_ZEIOFF")) + CDec(PI_Row("SIR_IKKATUZEI"))
                    Case Else
                        m_denKei.SirZei -= CDec(PI_Row("SIR_ZEI"))
                        m_denKei.SirZeikomi -= CDec(PI_Row("SIR_ZEIOFF")) + CDec(PI_Row("SIR_ZEI"))
                End Select
            End If
            ' On subtracted rows, payment amounts with SHADEN_SYU_FL 2 go to MaeFuriShaKin and all
            ' others to KaiShaKin.
            If CInt(PI_Row("SHADEN_SYU_FL")) = 2 Then
                m_denKei.MaeFuriShaKin -= CDec(PI_Row("SHA_KIN"))
            Else
                m_denKei.KaiShaKin -= CDec(PI_Row("SHA_KIN"))
            End If
            m_denKei.MiKesiKin -= CDec(PI_Row("KESI_TAISYO")) - CDec(PI_Row("KESI_KIN"))
        End If

        '全ての消込み日付の中で一番遅いもの（＝同じ伝票内一番遅い消込み日付(20090209)）を求め、
        If CStr(PI_Row("MAX_KESI_YMD")) > m_denKei.KesiYmd Then
            m_denKei.KesiYmd = PI_Row("MAX_KESI_YMD")
        End If
        '全ての消込み日付が同じでなかったら、消込み日付フラグをONにする
        If CStr(PI_Row("MIN_KESI_YMD")).Trim <> "" Then
            If m_denKei.KesiYmd.Trim <> CStr(PI_Row("MIN_KESI_YMD")).Trim Then
                m_denKei.ExistOtherKesiYmd = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds the current slip totals into the supplier totals without clearing m_denKei, so it must
    ''' run once per slip, before m_denKei is reinitialized. A second call would count the slip
    ''' twice.
    ''' </summary>
    Private Sub CalcAddSirKei()
        m_sirKei.SirZei += m_denKei.SirZei
        m_sirKei.SirKin += m_denKei.SirKin
        m_sirKei.SirZeiOff += m_denKei.SirZeiOff
        m_sirKei.SirZeikomi += m_denKei.SirZeikomi
        m_sirKei.MiKesiKin += m_denKei.MiKesiKin
        m_sirKei.KaiShaKin += m_denKei.KaiShaKin
        'ここが削除仕様
        m_sirKei.MaeFuriShaKin += m_denKei.MaeFuriShaKin

        ' The running balance is rebuilt from the totals each time. For example, start 10000,
        ' tax-included purchases 1100, payments -500 and pre-transfer payments 0 give 10600.
        m_sirKei.MihaCurrentZan = m_sirKei.MihaStartZan + m_sirKei.SirZeikomi + m_sirKei.KaiShaKin + m_sirKei.MaeFuriShaKin

    End Sub
    ''' <summary>
    ''' InitErr hides pnl1 and Init shows it; both disable F5 to F11. Hyoji enables only F10 and F11
    ''' and shows and focuses spdMain. The mode is stored in m_mode even when the value is not
    ''' recognized and a message is shown.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim wkMsgErr As String = ""
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Hyoji
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    wkMsgErr = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) '呼び出し元取得
            wkMsgErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Sub
        Finally
            If (wkMsgErr <> "") Then
                MessageBox.Show(wkMsgErr, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rows come in pairs: the even row holds the kind code and the odd row holds the slip number,
    ''' both in column 14. Row 7 and row 6 both give SirIdx 6 and ShaIdx 7.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim windowstyle As IntPtr
        Dim wkMsgErr As String = ""
        Try
            Dim TgtIdx As Integer
            Dim SirIdx As Integer
            Dim ShaIdx As Integer
            If e.Row Mod 2 <> 0 Then
                SirIdx = e.Row - 1
                ShaIdx = e.Row
            Else
                SirIdx = e.Row
                ShaIdx = e.Row + 1
            End If

            ' Kind "1" opens purchase entry and "3" opens payment entry, each needing edit or view
            ' permission. Any other value ends the handler without a message.
            Select Case spdMain.ActiveSheet.Cells(SirIdx, 14).Text
                Case "1"    '仕入入力起動
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp)) Then
                        '権限なし
                        Exit Sub
                    End If
                Case "3"    '支払入力起動
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_ShaInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_ShaInp)) Then
                        '権限なし
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select

            With spdMain
                Dim sPrm As String
                Dim PgId As String
                Dim PgNm As String
                Dim DenNo As String
                DenNo = .ActiveSheet.Cells(ShaIdx, 14).Text

                ' Rows whose slip-number cell is blank or "0" are ignored.
                If DenNo = "" Or DenNo = "0" Then
                    Exit Sub '「計」以外の行は無視
                End If

                ' The form stays disabled during launch and polling; Finally always re-enables it
                ' and restores the cursor, even on early exits.
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor

                ' Space-separated arguments for the launched program: company, user, terminal,
                ' terminal name, 0, the mode text, and the slip number.
                sPrm = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 即時修正 " & DenNo

                If .ActiveSheet.Cells(SirIdx, 14).Text = "1" Then
                    ' A C_DSN_COLS_KESIARI result means the screen is already shown on this
                    ' terminal, so the user must close it first.
                    TgtIdx = FK01.FK01_FncCheckHyojiPG(C_SIRINP_PGID, windowstyle, wkMsgErr)
                    If TgtIdx < 0 Then
                        '例外エラーの際にはメッセージを表示してから戻る
                        Exit Sub
                    ElseIf TgtIdx = C_DSN_COLS_KESIARI Then
                        MessageBox.Show("仕入入力画面は表示中です。先に閉じてください", "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    'wkMsgErrにその理由が入っているとき、それを戻して終了
                    'wkMsgErrに空白が入っているとき、戻り値に関係なく異常終了

                    PgId = ""
                    PgNm = ""
                    ' A nonzero result aborts the launch. A positive result is turned into a
                    ' message naming the program PgNm that runs on another terminal.
                    TgtIdx = FK01.FK01_FncEntry_PGID(C_SIRINP_PGID, PgId, PgNm, wkMsgErr, False)
                    If TgtIdx <> 0 Then
                        'wkMsgErrにその理由が入っているときは、それを戻して終了
                        'wkMsgErrに空白が入っているときは、ここにはこないはずだが戻して終了
                        If TgtIdx > 0 Then
                            wkMsgErr = "他の端末で 『" & PgNm & "』 が起動されているため、" & vbCrLf & _
                                            "この端末で 『仕入入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If
                    ' Process.Start may return Nothing without throwing, so that case is reported
                    ' here.
                    If Process.Start(m_exePath_SirInp, sPrm) Is Nothing Then
                        wkMsgErr = "プログラムの起動に失敗しました。" & vbCrLf & wkMsgErr
                        Exit Sub
                    End If

                    ' Polls every 100 ms. A result of 0 ends the wait, and C_DSN_COLS_KESIARI
                    ' retries until the count exceeds 50 (about 5.1 seconds), then stops quietly.
                    ' Any other result leaves the handler.
                    Dim ReadPgIdCnt As Integer = 0
                    Do While True
                        System.Threading.Thread.Sleep(100)
                        TgtIdx = ReadPgHandle(C_SIRINP_PGID, wkMsgErr)
                        Select Case TgtIdx
                            Case 0
                                Exit Do
                            Case C_DSN_COLS_KESIARI
                                ReadPgIdCnt += 1
                                If ReadPgIdCnt > 50 Then
                                    Exit Do
                                End If
                            Case Else '上記以外は
                                Exit Sub
                        End Select
                    Loop
                Else
                    ' Same flow as the purchase branch, for the payment-entry program and its path
                    ' m_exePath_ShaInp.
                    TgtIdx = FK01.FK01_FncCheckHyojiPG(C_SHAINP_PGID, windowstyle, wkMsgErr)

                    If TgtIdx < 0 Then
                        '例外エラーの際にはメッセージを表示してから戻る
                        Exit Sub
                    ElseIf TgtIdx = C_DSN_COLS_KESIARI Then
                        MessageBox.Show("支払入力画面は表示中です。先に閉じてください", "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    'wkMsgErrにその理由が入っているとき、それを戻して終了
                    'wkMsgErrに空白が入っているとき、戻り値に関係なく異常終了

                    PgId = ""
                    PgNm = ""
                    TgtIdx = FK01.FK01_FncEntry_PGID(C_SHAINP_PGID, PgId, PgNm, wkMsgErr, False)
                    If TgtIdx <> 0 Then
                        'wkMsgErrにその理由が入っているときは、それを戻して終了
                        'wkMsgErrに空白が入っているときは、ここにはこないはずだが戻して終了
                        If TgtIdx > 0 Then
                            wkMsgErr = "他の端末で 『" & PgNm & "』 が起動されているため、" & vbCrLf & _
                                            "この端末で 『支払入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    If Process.Start(m_exePath_ShaInp, sPrm) Is Nothing Then
                        wkMsgErr = "プログラムの起動に失敗しました。" & vbCrLf & wkMsgErr
                        Exit Sub
                    End If

                    Dim ReadPgIdCnt As Integer = 0
                    Do While True
                        System.Threading.Thread.Sleep(100)
                        TgtIdx = ReadPgHandle(C_SHAINP_PGID, wkMsgErr)
                        Select Case TgtIdx
                            Case 0
                                Exit Do
                            Case C_DSN_COLS_KESIARI
                                ReadPgIdCnt += 1
                                If ReadPgIdCnt > 50 Then
                                    Exit Do
                                End If
                            Case Else '上記以外は
                                Exit Sub
                        End Select
                    Loop
                End If

            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) '呼び出し元取得
            wkMsgErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Sub
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If (wkMsgErr <> "") Then
                MessageBox.Show(wkMsgErr, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads C14_ACTIVE_PG for rows with a nonzero HWND that match the program ID, this terminal
    ''' and this company; single quotes are doubled inside the literals. Returns -255 for an empty
    ''' ID, a failed read or an exception, C_DSN_COLS_KESIARI when ExecuteAdapter returns Inv, and 0
    ''' otherwise.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim istscode As Com01Def.Com01Err
        Dim SQLtxt As String
        Dim ds As DataSet = Nothing
        ReadPgHandle = -255
        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            SQLtxt = ""
            SQLtxt = SQLtxt & "SELECT HWND FROM C14_ACTIVE_PG "
            SQLtxt = SQLtxt & " WHERE"
            SQLtxt = SQLtxt & "   HWND <> 0 AND "
            SQLtxt = SQLtxt & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            SQLtxt = SQLtxt & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            SQLtxt = SQLtxt & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            istscode = FK01.gcnnMain.ExecuteAdapter(SQLtxt, ds, "")
            If istscode < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            End If

            If istscode = Com01Def.Com01Err.Inv Then
                ReadPgHandle = C_DSN_COLS_KESIARI
                Exit Function
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0) '呼び出し元取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Exit Function
        Finally
            ' The message is shown here and then cleared. Because PO_ErrMsg is ByRef, the caller's
            ' wkMsgErr comes back empty and the caller does not show it again.
            If (PO_ErrMsg <> "") Then
                MessageBox.Show(PO_ErrMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
    End Function

    '連打禁止したいFkEditor UI系の処理
    Protected Overrides Sub SubF5Syori()
    End Sub
    ''' <summary>
    ''' Empty override: F6 processing runs no statements on this form; F5, F8 and F9 are likewise
    ''' empty.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()

    End Sub

End Class
