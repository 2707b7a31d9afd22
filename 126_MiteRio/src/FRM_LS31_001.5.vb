' Builds running totals for a supplier ledger form, switches the form's screen mode, and opens the
' matching entry program when a grid row is double-clicked. CalcAddDenKei adds one DataRow into
' the slip-level total m_denKei, filing it under current, previous-period or withholding amounts
' by the row's flags. CalcAddSirKei then adds the whole of m_denKei into the supplier-level total
' m_sirKei and recomputes both balances, so it belongs after a slip's rows have been added and
' must not run twice for the same m_denKei. SubChangeMode sets the function-key buttons and
' m_mode. The double-click handler checks permissions and starts the entry program with the slip
' number.
Imports FarPoint.Win

Partial Public Class FRM_LS31_001
    Inherits MiteRio.FRM_COM01_001

    '----------------------------------------------------------------------
    '処理概要：伝票形態計に金額を加算する
    '   引数　：PI_Row     （I）金額を加算するデータの入ったDataRow
    '  　戻値　：
    '----------------------------------------------------------------------
    Private Sub CalcAddDenKei(ByRef PI_Row As DataRow)

        '元掛の場合(GENKAKE_FL=1)
        If CInt(PI_Row.Item("GENKAKE_FL")) = 1 Then

            'ウィンドウ中央に現金額を加算
            If CInt(PI_Row.Item("KAIK_FUGO")) = 1 Then

                '仕入金額に現金額を加算
                m_denKei.SirKin += CDec(PI_Row.Item("SIR_KIN"))
                ' The tax-excluded amount is added the same way in every tax mode; only the tax
                ' and tax-included totals depend on the branch below.
                m_denKei.SirZeiOff += CDec(PI_Row.Item("SIR_ZEIOFF"))
                ' The tax source depends on the mode. In DenUti mode the tax comes from SIR_TAX
                ' and the tax-included total takes SIR_KIN as is. When ZeiSyutuHou is 0, the tax
                ' comes from SIR_IKKATUZEI. Otherwise it comes from SIR_ZEI.
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.SirZei += CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.SirZeikomi += CDec(PI_Row.Item("SIR_KIN"))
                ElseIf MDL_LS31_Main.m_Joken.ZeiSyutuHou = 0 Then
                    ' For example, with SIR_ZEIOFF 1000 and SIR_IKKATUZEI 100, SirZei grows by 100
                    ' and SirZeikomi by 1100.
                    m_denKei.SirZei += CDec(PI_Row.Item("SIR_IKKATUZEI"))
                    m_denKei.SirZeikomi += CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_IKKATUZEI"))
                Else
                    m_denKei.SirZei += CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.SirZeikomi += CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_ZEI"))
                End If
                '未消金額に消込対象金額ー消込金額を加算
                m_denKei.MiKesiKin += (CDec(PI_Row.Item("KESI_TAISYO")) - CDec(PI_Row.Item("KESI_KIN")))
                '買掛先金額に買掛先に現金額を加算
                m_denKei.KaiShaKin += CDec(PI_Row.Item("SHA_KIN"))

                'ウィンドウ右に現金額を加算
            ElseIf CInt(PI_Row.Item("KAIK_FUGO")) = -1 Then

                '仕入金額に現金額を減算
                m_denKei.SirKin -= CDec(PI_Row.Item("SIR_KIN"))
                ' This mirrors the KAIK_FUGO = 1 branch with subtraction. A row whose KAIK_FUGO is
                ' neither 1 nor -1 changes none of these totals.
                m_denKei.SirZeiOff -= CDec(PI_Row.Item("SIR_ZEIOFF"))
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.SirZei -= CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.SirZeikomi -= CDec(PI_Row.Item("SIR_KIN"))
                ElseIf MDL_LS31_Main.m_Joken.ZeiSyutuHou = 0 Then
                    m_denKei.SirZei -= CDec(PI_Row.Item("SIR_IKKATUZEI"))
                    m_denKei.SirZeikomi -= CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_IKKATUZEI"))
                Else
                    m_denKei.SirZei -= CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.SirZeikomi -= CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_ZEI"))
                End If
                '買掛先金額に現金額を減算
                If CInt(PI_Row.Item("SHADEN_SYU_FL")) = 2 Then
                    '複数支払
                    m_denKei.MaeFuriShaKin -= CDec(PI_Row.Item("SHA_KIN"))
                Else
                    ' When SHADEN_SYU_FL is 2, the amount goes to MaeFuriShaKin instead.
                    ' CalcAddSirKei adds MaeFuriShaKin into both the current and the
                    ' previous-period balance.
                    m_denKei.KaiShaKin -= CDec(PI_Row("SHA_KIN"))
                End If
                '未消金額に消込対象金額ー消込金額を減算
                m_denKei.MiKesiKin -= (CDec(PI_Row.Item("KESI_TAISYO")) - CDec(PI_Row.Item("KESI_KIN")))
            End If

            '前会計の場合(GENKAKE_FL=3)
        ElseIf CInt(PI_Row.Item("GENKAKE_FL")) = 3 Then

            '前会計未消込再計上額が相殺でない場合(MHAR_FUGO=1)
            If CInt(PI_Row.Item("MHAR_FUGO")) = 1 Then

                'ウィンドウ中央に現金額を加算
                '前会計仕入金額に現金額を加算
                m_denKei.MaeKin += CDec(PI_Row.Item("SIR_KIN"))
                ' The previous-period branch uses the same tax rules as the current one but writes
                ' to the Mae fields. It has no uncleared (MiKesiKin) amount.
                m_denKei.MaeZeiOff += CDec(PI_Row.Item("SIR_ZEIOFF"))
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.MaeZei += CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.MaeZeikomi += CDec(PI_Row.Item("SIR_KIN"))
                ElseIf MDL_LS31_Main.m_Joken.ZeiSyutuHou = 0 Then
                    m_denKei.MaeZei += CDec(PI_Row.Item("SIR_IKKATUZEI"))
                    m_denKei.MaeZeikomi += CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_IKKATUZEI"))
                Else
                    m_denKei.MaeZei += CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.MaeZeikomi += CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_ZEI"))
                End If
                '前会計買掛先金額に現金額を加算
                m_denKei.MaeShaKin += CDec(PI_Row.Item("SHA_KIN"))

                '前会計未消込再計上額が相殺の時(MHAR_FUGO=-1)
            ElseIf CInt(PI_Row.Item("MHAR_FUGO")) = -1 Or CInt(PI_Row.Item("MHAR_FUGO")) = 0 Then

                'ウィンドウ右に現金額を加算
                '前会計仕入金額に現金額を減算
                m_denKei.MaeKin -= CDec(PI_Row.Item("SIR_KIN"))
                ' MHAR_FUGO 0 is handled exactly like -1, so the row is subtracted. Any other
                ' value adds nothing.
                m_denKei.MaeZeiOff -= CDec(PI_Row.Item("SIR_ZEIOFF"))
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.MaeZei -= CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.MaeZeikomi -= CDec(PI_Row.Item("SIR_KIN"))
                ElseIf MDL_LS31_Main.m_Joken.ZeiSyutuHou = 0 Then
                    m_denKei.MaeZei -= CDec(PI_Row.Item("SIR_IKKATUZEI"))
                    m_denKei.MaeZeikomi -= CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_IKKATUZEI"))
                Else
                    m_denKei.MaeZei -= CDec(PI_Row.Item("SIR_ZEI"))
                    m_denKei.MaeZeikomi -= CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_ZEI"))
                End If
                '前会計買掛先金額に現金額を減算
                m_denKei.MaeShaKin -= CDec(PI_Row.Item("SHA_KIN"))
            End If
        Else
            '源泉の場合

            'ウィンドウ左に現金額を加算
            '源泉仕入金額に現金額を加算
            m_denKei.GenKin += CDec(PI_Row.Item("SIR_KIN"))
            ' Every GENKAKE_FL other than 1 or 3 lands here and is always added, with no sign flag
            ' checked. Only the Gen fields change.
            m_denKei.GenZeiOff += CDec(PI_Row.Item("SIR_ZEIOFF"))
            If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                m_denKei.GenZei += CDec(PI_Row.Item("SIR_ZEI"))
                m_denKei.GenZeikomi += CDec(PI_Row.Item("SIR_KIN"))
            ElseIf MDL_LS31_Main.m_Joken.ZeiSyutuHou = 0 Then
                m_denKei.GenZei += CDec(PI_Row.Item("SIR_IKKATUZEI"))
                m_denKei.GenZeikomi += CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_IKKATUZEI"))
            Else
                m_denKei.GenZei += CDec(PI_Row.Item("SIR_ZEI"))
                m_denKei.GenZeikomi += CDec(PI_Row.Item("SIR_ZEIOFF")) + CDec(PI_Row.Item("SIR_ZEI"))
            End If
        End If

        '元掛の場合は合計金額から消込日取得
        If m_denKei.Genkake_Fl = 1 Then
            '極大値の判定
            If CStr(PI_Row.Item("MAX_KESI_YMD")) > m_denKei.KesiYmd Then
                ' The test reads m_denKei.Genkake_Fl, not this row's flag. The comparison is
                ' between strings, so it keeps the later date only when both values share one
                ' fixed-width digit format. An empty KesiYmd is replaced by any non-empty value.
                m_denKei.KesiYmd = CStr(PI_Row.Item("MAX_KESI_YMD"))
            End If
            '別の消込日があればフラグを立てる
            If Not CStr(PI_Row.Item("MIN_KESI_YMD")).Trim = "" Then
                ' A blank MIN_KESI_YMD is ignored. Otherwise a value that differs from the running
                ' maximum, after trimming both sides, sets the flag. Nothing in this method clears
                ' it again.
                If Not m_denKei.KesiYmd.Trim = CStr(PI_Row.Item("MIN_KESI_YMD")).Trim Then
                    m_denKei.ExistOtherKesiYmd = True
                End If
            End If
        End If

    End Sub

    '----------------------------------------------------------------------
    '処理概要：仕入形態計に伝票形態計を加算する
    '   引数　：なし
    '  　戻値　：なし
    '----------------------------------------------------------------------
    Private Sub CalcAddSirKei()

        '仕入金額に伝票の仕入金額を加算
        m_sirKei.SirZei += m_denKei.SirZei
        ' Every slip field is added as is, with no reset of m_denKei here. Calling this twice for
        ' the same slip would count it twice.
        m_sirKei.SirKin += m_denKei.SirKin
        m_sirKei.SirZeiOff += m_denKei.SirZeiOff
        m_sirKei.SirZeikomi += m_denKei.SirZeikomi
        '未消金額に伝票の未消金額を加算
        m_sirKei.MiKesiKin += m_denKei.MiKesiKin
        '買掛先金額に伝票の買掛先金額を加算
        m_sirKei.KaiShaKin += m_denKei.KaiShaKin
        '前会計仕入金額に伝票の前会計仕入金額を加算
        m_sirKei.MaeZei += m_denKei.MaeZei
        m_sirKei.MaeKin += m_denKei.MaeKin
        m_sirKei.MaeZeiOff += m_denKei.MaeZeiOff
        m_sirKei.MaeZeikomi += m_denKei.MaeZeikomi
        '前会計買掛先金額に伝票の前会計買掛先金額を加算
        m_sirKei.MaeShaKin += m_denKei.MaeShaKin
        ' MaeFuriShaKin gets no separate current-period copy. The same sum is used in both balance
        ' formulas below.
        m_sirKei.MaeFuriShaKin += m_denKei.MaeFuriShaKin
        '源泉仕入金額に伝票の源泉仕入金額を加算
        m_sirKei.GenZei += m_denKei.GenZei
        m_sirKei.GenKin += m_denKei.GenKin
        m_sirKei.GenZeiOff += m_denKei.GenZeiOff
        ' Both balances are rebuilt from the running totals after each slip, so they always cover
        ' every slip added so far. For example, KaiStartZan 5000, SirZeikomi 1100, KaiShaKin -1000
        ' and MaeFuriShaKin 0 give KaiCurrentZan 5100.
        m_sirKei.GenZeikomi += m_denKei.GenZeikomi

        '当会計残高＝当会計期首残高＋当会計仕入金額＋当会計買掛金額＋複数支払金額
        m_sirKei.KaiCurrentZan = _
            m_sirKei.KaiStartZan + m_sirKei.SirZeikomi + m_sirKei.KaiShaKin + m_sirKei.MaeFuriShaKin
        '前会計残高＝前会計期首残高＋前会計仕入額＋前会計買掛金額＋複数支払金額
        m_sirKei.MaeCurrentZan = _
            m_sirKei.MaeStartZan + m_sirKei.MaeZeikomi + m_sirKei.MaeShaKin + m_sirKei.MaeFuriShaKin

    End Sub

    '----------------------------------------------------------------------
    '処理概要：画面モード切替
    '    引数：PI_Mode     （I）変更後のモード
    '  　戻値：なし
    '----------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Any text left here is shown as a warning in Finally, whether it comes from a bad mode or
        ' from an exception.
        Dim strMsg As String = ""                          'ロールメッセージ

        Try
            Select Case PI_Mode

                '初期処理エラー
                Case MyMode.InitErr
                    ' InitErr and Init differ only in whether the print panel is shown; both
                    ' disable every button from F5 to F11.
                    pnl1.Visible = False                   '印刷パネル
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    '初期処理時
                Case MyMode.Init
                    pnl1.Visible = True                   '印刷パネル
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    '表示時
                Case MyMode.Hyoji

                    ' Only F10 and F11 become usable in display mode, and the grid is shown and
                    ' given focus.
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    spdMain.Visible = True                '表示スプレッド
                    Me.ActiveControl = spdMain            'アクティブコントロール設定

                Case Else
                    ' An unknown mode only sets the message, so the assignment to m_mode after the
                    ' Select still runs.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                        "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            '画面モード設定
            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this form's type
            ' and this method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理概要：スプレッドのセルをダブルクリック時の処理
    '  　　引数：sender           （I）起動元
    '  　　　　：e                （I）セルクリックイベント
    '  　戻値：なし
    '----------------------------------------------------------------------
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim hPrg As IntPtr                                'プログラムハンドル
        Dim strMsg As String = ""                         'ロールメッセージ

        Try

            Dim row As Integer                                 '戻り値
            Dim row_dispinp As Integer                         '表示データのある行番号
            Dim row_hidinp As Integer                          '隠しデータのある行番号
            ' Each record takes two grid rows, a shown row at an even index and a hidden row after
            ' it. Clicking row 5 or row 4 both give shown row 4 and hidden row 5.
            If e.Row Mod 2 <> 0 Then
                row_dispinp = e.Row - 1
                row_hidinp = e.Row
            Else
                row_dispinp = e.Row
                row_hidinp = e.Row + 1
            End If

            Dim Arg As String                                  '実体PGに渡す引数
            Dim strInpPGID As String                           '入力PGID
            Dim strInpPGMei As String                          '入力PG名
            Dim exePath As String                              '起動する実体のフルパス
            ' The column text on the shown row picks the program: 1 opens purchase or expense
            ' entry, 3 opens payment entry, and anything else does nothing.
            If spdMain.ActiveSheet.Cells(row_dispinp, C_DSN_COLS_KESIARI).Text = "1" Then
                ' A nonzero value in column 16 picks the expense entry program. Both branches
                ' check the purchase permission, and either edit or view permission is enough.
                If CInt(spdMain.ActiveSheet.Cells(row_dispinp, 16).Value) <> 0 Then
                    '輸出入経費
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp)) Then
                        '仕入入力：許可区分
                        Exit Sub
                    End If
                    strInpPGID = C_KEIINP_PGID
                    strInpPGMei = "輸出入経費入力"
                    exePath = m_exePath_KeiInp
                Else
                    '仕入
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp)) Then
                        '仕入入力：許可区分
                        Exit Sub
                    End If
                    strInpPGID = C_SIRINP_PGID
                    strInpPGMei = "仕入入力"
                    exePath = m_exePath_SirInp
                End If
            ElseIf spdMain.ActiveSheet.Cells(row_dispinp, C_DSN_COLS_KESIARI).Text = "3" Then
                '支払
                If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_ShaInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_ShaInp)) Then
                    '支払入力：許可区分
                    Exit Sub
                End If
                strInpPGID = C_SHAINP_PGID
                strInpPGMei = "支払入力"
                exePath = m_exePath_ShaInp
            Else
                '上記以外の場合Exit Sub
                Exit Sub
            End If

            Const C_Mode_IMMEDR As String = "即時修正"

            '伝票番号
            Dim strDenNo As String = spdMain.ActiveSheet.Cells(row_hidinp, C_DSN_COLS_KESIARI).Text
            ' The slip number comes from the same column on the hidden row. A blank or 0 value
            ' exits before the form is disabled.
            If strDenNo = "" Or strDenNo = "0" Then
                Exit Sub
            End If

            ' Finally re-enables the form and restores the cursor on every exit path below,
            ' including each Exit Sub.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The argument line is space-separated: company code, input person, terminal, terminal
            ' name, a literal 0, the mode text, and the slip number, in that order.
            Arg = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & _
                        FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & _
                        " 0 " & C_Mode_IMMEDR & " " & strDenNo

            'すでにオープンしているか
            row = FK01.FK01_FncCheckHyojiPG(strInpPGID, hPrg, strMsg)
            ' A negative result exits, leaving any message set by the check to be shown in
            ' Finally.
            If row < 0 Then
                Exit Sub
            End If
            If row = C_DSN_COLS_KESIARI Then
                'すでにオープンしている
                MessageBox.Show(strInpPGMei & "は表示中です。先に閉じてください", "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '実体を QueにStart
            Dim strQueNo As String = ""
            Dim strEntryNm As String = ""
            row = FK01.FK01_FncEntry_PGID(strInpPGID, strQueNo, strEntryNm, strMsg, False)
            ' A positive result means another terminal holds the entry, so the message is replaced
            ' with that program's name. A negative result keeps the message set by
            ' FK01_FncEntry_PGID.
            If row <> 0 Then
                If row > 0 Then
                    strMsg = "他の端末で 『" & strEntryNm & "』 が起動されているため、" & vbCrLf & _
                            "この端末で 『" & strInpPGMei & "』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' Process.Start returns Nothing when no new process was started, and the message then
            ' gains a prefix.
            If Process.Start(exePath, Arg) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

            ' The handle is polled up to 51 times, 100 ms apart, about five seconds in all. 0 ends
            ' the wait, 15 keeps waiting, and any other result exits with the message from
            ' ReadPgHandle.
            For I As Integer = 0 To 50
                System.Threading.Thread.Sleep(100)
                row = ReadPgHandle(strInpPGID, strMsg)
                If row = 0 Then
                    Exit For
                ElseIf row <> 15 Then
                    Exit Sub
                End If
            Next
            ' When the polling runs out while still getting 15, the method ends here without a
            ' message.
            Exit Sub
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

End Class
