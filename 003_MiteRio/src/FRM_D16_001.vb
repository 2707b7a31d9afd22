' Matches one receipt slip against sales slips. Load checks the startup arguments, reads the
' receipt into g_NykHd and runs a first search at once; each search fills m_UriHd, whose slots
' from 1 hold slip headers with their lines in UriBd. Grid and bulk buttons change line and header
' amounts in m_UriHd, then call RefreshSpdFromArray, ChangeKosinBtnState and RefreshTotal in that
' order so grid, F5 state and totals agree. F5 hands m_UriHd to MDL_D16_001.UpdateDbFromArray and
' closes on success; m_Mode decides which controls are live.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' 個別入金消込（D16）のメイン画面。どのファイルにも無かったため、呼び出し元（入金入力 D71 が
''' 「会社 担当 端末 端末名 ハンドル 入金登録時同時消込|入金修正時同時消込 入金データNo」で起動）と
''' MDL_D16_001 の処理群から、支払側の個別支払消込（D36）の画面に倣って最も簡素な形で書いたもの：
''' 入金伝票の表示、消込区分・売上日・請求締日による売上伝票の検索、伝票ごとの全額⇔なし、
''' 全額消込・全クリア・自動消込、明細呼出（FRM_D16_002）、F5 更新（D16_URI_KESI）、F6 取消、F12 終了。
''' </summary>
Partial Public Class FRM_D16_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "個別入金消込"

    '処理モード
    Private Enum MyMode
        ''' <summary>
        ''' InitErr leaves only F12 usable; Joken enables just the condition group; Kekka enables
        ''' the bulk buttons when permitted, F6 and the grid buttons.
        ''' </summary>
        InitErr = 0
        Joken = 1
        Kekka = 2
    End Enum

    '一覧の列
    Private Enum fldId
        ''' <summary>
        ''' Each value is also the grid column index; SetSpdColumns sizes the grid by Count_All and
        ''' indexes its caption and width arrays by these values, so a new column needs an entry in
        ''' both arrays, placed before Count_All.
        ''' </summary>
        KESI_KBN = 0
        YOBIDASI_BTN
        DEN_KIN
        KON_KESI_KIN
        KESI_RUI
        SIME_YMD
        DEN_YMD
        DEN_NO
        JYU_NO
        TOKSK_RM
        TAN_RM
        Count_All
    End Enum

    '計算結果格納
    Private Structure typTotal
        ''' <summary>
        ''' MikesiZan is fetched per search and RefreshTotal derives the rest. Example: receipt
        ''' total 10,000 with 7,000 cleared on screen gives KonMikesiKin 3,000, and with MikesiZan
        ''' 2,000, KuriMikesiKin 5,000.
        ''' </summary>
        Dim MikesiZan As Decimal        '未消込残高
        Dim KonKesiKin As Decimal       '今回消込額
        Dim KonMikesiKin As Decimal     '今回未消込額
        Dim KuriMikesiKin As Decimal    '繰越未消込額
        ''' <summary>MikesiZan は残す</summary>
        Public Sub Initialize()
            KonKesiKin = 0
            KonMikesiKin = 0
            KuriMikesiKin = 0
        End Sub
    End Structure

    Private m_Mode As MyMode
    ''' <summary>
    ''' Execute permission, read once at construction; it gates the bulk buttons and F5 and is
    ''' handed to FRM_D16_002.
    ''' </summary>
    Private m_CanExecute As Boolean
    ''' <summary>1 始まり（0 は未使用）。一覧の行 i は m_UriHd(i + 1)</summary>
    Private m_UriHd() As MDL_D16_001.gtypUriHd
    Private m_Total As typTotal
    ''' <summary>True のとき終了確認をしない（更新後）</summary>
    Private m_bAutoUnload As Boolean = False
    ''' <summary>呼出し元のウィンドウハンドル</summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    ''' <summary>
    ''' Any failure here is shown and DialogResult is set to Abort; the grid columns are built only
    ''' here, once.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Dim ErrMsg As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text
            pnl1.Dock = DockStyle.Fill
            pnl1.BringToFront()

            btnF5.Text = "更新"
            btnF6.Text = "取消"
            ' Only F5, F6 and F12 are used; the other keys lose their captions and SubChangeMode
            ' keeps them out of use.
            For Each b As Button In New Button() {btnF7, btnF8, btnF9, btnF10, btnF11}
                b.Text = ""
            Next

            For Each t As Ctl_GcColorDate In New Ctl_GcColorDate() {txtUriYmd_Fr, txtUriYmd_To, txtSimeYmd_Fr, txtSimeYmd_To}
                t.orgMinValue = "1901/01/01"
                t.orgMaxValue = "2999/12/31"
            Next

            SetSpdColumns()

            m_CanExecute = FK01_Kengen_CanExecute(-1)

            m_clsNyk = New ReceiptDataAccess(FK01.gcnnMain)
            ' Holds only the unused slot 0, so every loop from 1 to Length - 1 runs zero times and
            ' the totals stay 0 until a search fills the array.
            ReDim m_UriHd(0)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_D16_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const CONST_YOBI2 As String = "入金登録時同時消込"
        Const CONST_YOBI2_2 As String = "入金修正時同時消込"

        Dim ErrMsg As String = ""
        Dim HanteiFlg As Boolean = False

        Try
            ' 起動中PG情報更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Try
            End If

            ' 起動引数の解析
            If gstrAddParam.Length = 4 AndAlso IsNumeric(gstrAddParam(1)) AndAlso
               gstrAddParam(2) = CONST_YOBI2 AndAlso IsNumeric(gstrAddParam(3)) Then
                ' Both accepted forms need exactly four arguments: index 1 is the caller's window
                ' handle, index 2 picks add or edit mode, index 3 is the receipt data number read
                ' below; any other shape stops the load with the raw command line in the message.
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
                g_nStartUpMode = genmStartUpMode.AfterAdd
                lblMode.Text = "入金伝票登録時の同時消込"
                lblMode.BackColor = gcolorModeNew
            ElseIf gstrAddParam.Length = 4 AndAlso IsNumeric(gstrAddParam(1)) AndAlso
                   gstrAddParam(2) = CONST_YOBI2_2 AndAlso IsNumeric(gstrAddParam(3)) Then
                m_Yobidasimoto_Handle = CInt(gstrAddParam(1))
                g_nStartUpMode = genmStartUpMode.AfterEdit
                lblMode.Text = "入金伝票修正時の同時消込"
                lblMode.BackColor = gcolorModeEdt
            Else
                ErrMsg = "起動引数が不正です。" & vbCrLf & "（起動引数＝ "
                For Each iStr As String In My.Application.CommandLineArgs
                    ErrMsg = ErrMsg & iStr & " "
                Next
                ErrMsg = ErrMsg & "）"
                Exit Try
            End If

            ' Reads the receipt and enters Joken mode; on success the search below runs straight
            ' away with the default conditions.
            If SubModeJokenInp(CInt(gstrAddParam(3)), ErrMsg) <> RTN_OK Then
                Exit Try
            End If

            ' Set before the search because SubModeResult shows its own errors; a search that
            ' finds nothing leaves the form in Joken mode for new conditions rather than InitErr.
            HanteiFlg = True

            SubModeResult()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If HanteiFlg = False Then
                ' InitErr disables everything but F12, so the only way on is closing the form.
                SubChangeMode(MyMode.InitErr)
                If ErrMsg <> "" Then
                    MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
    End Sub

    Private Sub FRM_D16_001_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        '同時消込保存前の「終了確認」
        If m_Mode = MyMode.Kekka AndAlso btnF5.Enabled AndAlso m_bAutoUnload = False Then
            ' Kekka with F5 enabled means unsaved changes; SubDataUpdate sets m_bAutoUnload so a
            ' close after saving skips both prompts.
            If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        '同時消込保存後の「終了確認」
        If m_bAutoUnload = False AndAlso m_Total.KonKesiKin = 0 Then
            ' Asked even after the first prompt was answered Yes, and also in Joken and InitErr
            ' modes, where nothing has been summed and the total is 0.
            If MessageBox.Show("個別入金消込をせずに終了してもよろしいですか？", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Errors from logging or from raising the caller are swallowed so they can never stop the
        ' close.
        Try
            FK01_WriteOpeLog("終了", "")
            '呼出し元にフォーカスを移す
            If m_Yobidasimoto_Handle <> 0 Then
                ' Handle 0 means no caller handle was parsed, as when Load rejected the arguments.
                FK01_FncToTopGamenEx(m_Yobidasimoto_Handle, "")
            End If
        Catch ex As Exception
            '  何もしない
        End Try
    End Sub

#Region "検索条件・一覧上部ボタン"

    Private Sub chkKesiKbn_Zengaku_CheckedChanged(sender As Object, e As EventArgs) Handles chkKesiKbn_Zengaku.CheckedChanged
        If chkKesiKbn_Zengaku.Checked Then
            '2か月前の翌日（例：入金日が2021/11/20のとき、2021/9/21）
            Dim wYmd As Date = Com06_ToDate(g_NykHd.DEN_YMD, Com06.DATESTR_TYPE.YMD).AddMonths(-2).AddDays(1)
            ' The invariant format keeps Gregorian yyyyMMdd digits whatever the current culture;
            ' unchecking clears only the From date and leaves the To date as it was.
            txtSimeYmd_Fr.Text = wYmd.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        Else
            txtSimeYmd_Fr.Text = ""
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Reloads m_UriHd from the database, so amounts edited on screen are replaced without a
        ' prompt.
        SubModeResult()
    End Sub

    Private Sub btnAllKesikomi_Click(sender As Object, e As EventArgs) Handles btnAllKesikomi.Click
        ' -1 applies to every slip, unlike the grid button, which passes a single slip index.
        ChangeKesiKbnToZengaku_All(-1)
    End Sub

    Private Sub btnKonAllClear_Click(sender As Object, e As EventArgs) Handles btnKonAllClear.Click
        ClearKonKesiKin_All(-1)
    End Sub

    Private Sub btnJidouKesikomi_Click(sender As Object, e As EventArgs) Handles btnJidouKesikomi.Click
        ChangeKesiKbnToZengaku_Jidou()
    End Sub

#End Region

#Region "一覧"

    ''' <summary>
    ''' All columns are locked first and only the two button columns are unlocked again, so only
    ''' they react to clicks; the money columns show whole numbers with separators and no symbol.
    ''' </summary>
    Private Sub SetSpdColumns()
        Dim caps() As String = {"消込", "明細", "伝票金額", "今回消込額", "消込累計", "締日", "売上日", "伝票No", "受注No", "得意先", "担当者"}
        Dim widths() As Integer = {50, 70, 100, 100, 100, 86, 86, 70, 90, 140, 90}
        With spd1_Main
            .RowCount = 0
            .ColumnCount = fldId.Count_All
            For i As Integer = 0 To fldId.Count_All - 1
                .Columns(i).Label = caps(i)
                .Columns(i).Width = widths(i)
                .Columns(i).Locked = True
            Next
            .Columns(fldId.KESI_KBN).CellType = New ButtonCellType()
            .Columns(fldId.KESI_KBN).Locked = False
            Dim btn As New ButtonCellType()
            btn.Text = "明細呼出"
            .Columns(fldId.YOBIDASI_BTN).CellType = btn
            .Columns(fldId.YOBIDASI_BTN).Locked = False
            For Each c As Integer In New Integer() {fldId.DEN_KIN, fldId.KON_KESI_KIN, fldId.KESI_RUI}
                Dim cur As New CurrencyCellType()
                cur.DecimalPlaces = 0
                cur.ShowCurrencySymbol = False
                cur.ShowSeparator = True
                .Columns(c).CellType = cur
                .Columns(c).HorizontalAlignment = CellHorizontalAlignment.Right
            Next
        End With
    End Sub

    ''' <summary>消込（全額⇔なし）と明細呼出のボタン</summary>
    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spd1.ButtonClicked
        ' Grid row r is m_UriHd(r + 1), so rows from Length - 1 on have no slip; clicks outside
        ' Kekka mode are ignored.
        If m_Mode <> MyMode.Kekka OrElse e.Row < 0 OrElse e.Row >= m_UriHd.Length - 1 Then Exit Sub
        Select Case e.Column
            Case fldId.KESI_KBN
                ' Toggles: a fully cleared slip falls back to its other-receipt state and an
                ' uncleared one is cleared in full; Itibu slips have no branch here and their cell
                ' is not editable.
                If m_UriHd(e.Row + 1).KesiKbn = genmKesiKbn.All Then
                    ClearKonKesiKin_All(e.Row + 1)
                ElseIf m_UriHd(e.Row + 1).KesiKbn = genmKesiKbn.Mi Then
                    ChangeKesiKbnToZengaku_All(e.Row + 1)
                End If
            Case fldId.YOBIDASI_BTN
                ShowMeisai(e.Row)
        End Select
    End Sub

    ''' <summary>明細呼出：伝票を g_UriHd に写して FRM_D16_002 で編集し、OK なら書き戻す</summary>
    Private Sub ShowMeisai(ByVal PI_Row As Integer)
        Dim ErrMsg As String = ""
        Dim FrmObj As FRM_D16_002 = Nothing
        Try
            ' FRM_D16_002 edits the global g_UriHd, so the slip is copied out first and copied
            ' back only after OK.
            If CopyHdStruct(m_UriHd(PI_Row + 1), g_UriHd, ErrMsg) <> RTN_OK Then Exit Try

            ' Reset before the dialog so a True left by an earlier dialog cannot pass for this OK.
            g_bD16_OkClick = False
            FrmObj = New FRM_D16_002(m_CanExecute)
            FrmObj.ShowDialog(Me)
            FrmObj.Dispose()
            ' Set to Nothing so the Finally block disposes only when an exception came before this
            ' point.
            FrmObj = Nothing

            If g_bD16_OkClick = False Then Exit Try

            If CopyHdStruct(g_UriHd, m_UriHd(PI_Row + 1), ErrMsg) <> RTN_OK Then Exit Try

            Dim HenkoUmu As Boolean = False
            ' F5 state reflects every slip, not only the one just edited, so the whole array is
            ' scanned.
            For i As Integer = 1 To m_UriHd.Length - 1
                If m_UriHd(i).HenkoFlg Then HenkoUmu = True
            Next
            If RefreshSpdFromArray(ErrMsg) <> 0 Then Exit Try
            ChangeKosinBtnState(HenkoUmu)
            RefreshTotal()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If FrmObj IsNot Nothing Then FrmObj.Dispose()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Text for the consolidation column; any value outside the three kinds shows blank.
    ''' </summary>
    Private Shared Function KesiKbnName(ByVal PI_KesiKbn As genmKesiKbn) As String
        Select Case PI_KesiKbn
            Case genmKesiKbn.Mi
                Return "なし"
            Case genmKesiKbn.Itibu
                Return "一部"
            Case genmKesiKbn.All
                Return "全額"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Writes the columns that never change after a search, then lets RefreshSpdFromArray write the
    ''' amount columns; -255 stays the result when an exception is caught, and an array with only
    ''' slot 0 gives an empty grid and 0.
    ''' </summary>
    Private Function SetSpdFromArray(ByRef PO_ErrMsg As String) As Integer
        SetSpdFromArray = -255
        Try
            PO_ErrMsg = ""
            spd1_Main.RowCount = 0
            If m_UriHd.Length < 2 Then Return 0

            spd1_Main.RowCount = m_UriHd.Length - 1
            For i As Integer = 1 To m_UriHd.Length - 1
                With m_UriHd(i)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.DEN_KIN, .DenKin)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.SIME_YMD, Com06.ToYMDFormat(Com06.Com06_99toDD(.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD))
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.DEN_YMD, Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD))
                    SpdComm.SetCellValue_Integer(spd1_Main, i - 1, fldId.DEN_NO, .DEN_NO)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.JYU_NO, .JYU_NO)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.TOKSK_RM, .TOKSK_RM)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.TAN_RM, .TAN_RM)
                End With
            Next
            Return RefreshSpdFromArray(PO_ErrMsg)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>消込区分・今回消込額・消込累計だけを書き直す（一部の伝票の区分は明細呼出でのみ変更）</summary>
    Private Function RefreshSpdFromArray(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 once every row is written, or -255 with PO_ErrMsg set when an exception is
        ' caught; slot i is grid row i - 1, as in SetSpdFromArray.
        RefreshSpdFromArray = -255
        Try
            PO_ErrMsg = ""
            For i As Integer = 1 To m_UriHd.Length - 1
                SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.KESI_KBN, KesiKbnName(m_UriHd(i).KesiKbn))
                SpdComm.SetCellState_Editable(spd1_Main, i - 1, fldId.KESI_KBN, m_UriHd(i).KesiKbn <> genmKesiKbn.Itibu)
                SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.KON_KESI_KIN, m_UriHd(i).KonKesiKin)
                SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.KESI_RUI, m_UriHd(i).KesiRui)
            Next
            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

#End Region

#Region "ファンクションキー"

    Protected Overrides Sub SubF5Syori()
        SubDataUpdate()
    End Sub

    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub

#End Region

#Region "モード"

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' F5 is switched off on every mode change and turned on only by ChangeKosinBtnState after
        ' an edit; the grid is emptied except in Kekka, which SubModeResult enters only after
        ' filling it.
        m_Mode = PI_Mode
        grpJoken.Enabled = (PI_Mode = MyMode.Joken)
        For Each b As Button In New Button() {btnAllKesikomi, btnKonAllClear, btnJidouKesikomi}
            b.Enabled = (PI_Mode = MyMode.Kekka AndAlso m_CanExecute)
        Next
        If PI_Mode <> MyMode.Kekka Then spd1_Main.RowCount = 0
        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F6, If(PI_Mode = MyMode.Kekka, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>更新ボタン（F5）は変更があり実行権限があるときだけ使える</summary>
    Private Sub ChangeKosinBtnState(ByVal PI_Enabled As Boolean)
        SyoriBtnChg(SyoriBtnIdxCom.F5, If(PI_Enabled AndAlso m_CanExecute, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
    End Sub

    ''' <summary>入金伝票を読み、見出しと検索条件の初期値を設定する</summary>
    Private Function SubModeJokenInp(ByVal PI_NykDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after the receipt is read and all labels and defaults are set; any
        ' earlier exit leaves -255 with PO_ErrMsg for Load to show.
        SubModeJokenInp = -255
        Try
            PO_ErrMsg = ""
            Dim intRtn As Integer = Read_NykData(PI_NykDataNo, PO_ErrMsg)
            If intRtn <> 0 Then
                ' A read result of 15 is reported as a deleted receipt; other failures keep
                ' whatever PO_ErrMsg already holds.
                If intRtn = 15 Then PO_ErrMsg = "処理対象の入金データが削除されているため、この画面での処理を行えません。"
                Exit Function
            End If

            With g_NykHd
                lblDenNo.Text = CStr(.DEN_NO)
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                SetNumericLabelText(lblDenKin, .GOKEI_KIN)
                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm.Text = .M32_TOKSK_NM1 & " " & .M32_TOKSK_NM2
                lblSeqskSimYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(.M32_SEIQ_SIM_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            End With

            ' Default search: uncleared and partly cleared slips, not fully cleared ones, with no
            ' sales-date limit.
            chkKesiKbn_Mi.Checked = True
            chkKesiKbn_Itibu.Checked = True
            chkKesiKbn_Zengaku.Checked = False
            ' Always checked and locked; visible only when started from a receipt edit.
            With chkKesiZumiFukumu
                .Text = "入金伝票No=" & g_NykHd.DEN_NO & "で消込済みを含む"
                .Checked = True
                .Enabled = False
                .Visible = (g_nStartUpMode = genmStartUpMode.AfterEdit)
            End With

            txtUriYmd_Fr.Text = ""
            txtUriYmd_To.Text = ""
            txtSimeYmd_Fr.Text = ""
            ' 都度締めはサーバー日付、それ以外は得意先の請求締日まで
            If g_NykHd.M32_SIME_TYPE = genmSimeType.Tudo Then
                txtSimeYmd_To.Text = FK01.gcnnMain.GetSvrTime(True)
            Else
                txtSimeYmd_To.Text = Com06.Com06_99toDD(g_NykHd.M32_SEIQ_SIM_YMD).Trim
            End If

            SubChangeMode(MyMode.Joken)
            SubModeJokenInp = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>検索：未消込残高を求め、条件に合う売上伝票を一覧に出す</summary>
    Private Sub SubModeResult()
        Dim strErrMsg As String = ""
        Dim joken As gtypReadJoken

        Try
            ' The form is disabled during the search and re-enabled in Finally on every path.
            Me.Enabled = False
            spd1_Main.RowCount = 0
            ' Initialize keeps the previous MikesiZan, which GetMikesiZanGak below refreshes.
            m_Total.Initialize()

            If chkKesiKbn_Mi.Checked = False AndAlso chkKesiKbn_Itibu.Checked = False AndAlso chkKesiKbn_Zengaku.Checked = False Then
                strErrMsg = "消込区分を一つ以上選択して下さい。"
                Exit Sub
            End If
            ' Dates are compared as strings, which orders correctly for equal-length year-first
            ' digits such as the yyyyMMdd that chkKesiKbn_Zengaku writes; a blank end means no
            ' limit on that side.
            If txtUriYmd_Fr.Text <> "" AndAlso txtUriYmd_To.Text <> "" AndAlso txtUriYmd_Fr.Text > txtUriYmd_To.Text Then
                strErrMsg = "売上日の範囲指定が不正です。"
                Exit Sub
            End If
            If txtSimeYmd_Fr.Text <> "" AndAlso txtSimeYmd_To.Text <> "" AndAlso txtSimeYmd_Fr.Text > txtSimeYmd_To.Text Then
                strErrMsg = "請求締日の範囲指定が不正です。"
                Exit Sub
            End If

            ' 失敗は知らせるが検索は続ける
            If GetMikesiZanGak(g_NykHd.SEQSK_CD, g_NykHd.DEN_YMD, m_Total.MikesiZan, g_NykHd, strErrMsg) <> 0 Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
            End If
            SetNumericLabelText(lblMikesiZan, m_Total.MikesiZan)

            With joken
                .Initialize()
                .KesiKbn_Mi = chkKesiKbn_Mi.Checked
                .KesiKbn_Itibu = chkKesiKbn_Itibu.Checked
                .KesiKbn_All = chkKesiKbn_Zengaku.Checked
                .UriYmd_Fr = txtUriYmd_Fr.Text
                .UriYmd_To = txtUriYmd_To.Text
                .SimeYmd_Fr = txtSimeYmd_Fr.Text
                .SimeYmd_To = txtSimeYmd_To.Text
                .SeznYmd = g_NykHd.M63_SEZN_YMD
            End With
            Dim intRtn As Integer = Read_UriKesiData(joken, m_UriHd, strErrMsg)
            ' A result of 15 means no matching slips. On any failure the array is emptied and
            ' RefreshTotal shows the whole receipt as unmatched, e.g. receipt 10,000 and MikesiZan
            ' 2,000 give 10,000 and 12,000; the mode stays as it was.
            If intRtn <> 0 Then
                If intRtn = 15 Then strErrMsg = "この条件に該当する売上データはありません。"
                ReDim m_UriHd(0)
                RefreshTotal()
                Exit Sub
            End If
            If SetSpdFromArray(strErrMsg) <> 0 Then Exit Sub
            RefreshTotal()
            ' Kekka is entered only after the grid and totals are filled, so SubChangeMode keeps
            ' the new rows.
            SubChangeMode(MyMode.Kekka)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>取消：検索条件指定へ戻る</summary>
    Private Sub SubModeInit()
        ' Acts only from Kekka; the discard prompt appears only when F5 is enabled, that is, when
        ' there are changes that could be saved.
        If m_Mode <> MyMode.Kekka Then Exit Sub
        If btnF5.Enabled Then
            If MessageBox.Show("入力内容を破棄し、検索条件指定へ戻ります。よろしいですか？", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If
        ' Empties the slips and resets the totals except MikesiZan; Joken mode then clears the
        ' grid.
        ReDim m_UriHd(0)
        m_Total.Initialize()
        SubChangeMode(MyMode.Joken)
        chkKesiKbn_Mi.Focus()
    End Sub

    ''' <summary>金額ラベル：3桁区切り、マイナスは赤</summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' Non-numeric input, such as Nothing, blanks the label. Example: -1234 shows as -1,234 in
        ' red, 1234 as 1,234 in black.
        If IsNumeric(PI_Value) Then
            PI_Label.ForeColor = If(CDec(PI_Value) < 0, Color.Red, Color.Black)
            PI_Label.Text = CDec(PI_Value).ToString("#,##0")
        Else
            PI_Label.ForeColor = Color.Black
            PI_Label.Text = ""
        End If
    End Sub

#End Region

#Region "消込の計算"

    Private Function RefreshTotal() As Integer
        ' Rebuilt from scratch on each call from every slip header's KonKesiKin, so the totals
        ' follow any change to m_UriHd once this runs; it always returns 0.
        m_Total.Initialize()
        For i As Integer = 1 To m_UriHd.Length - 1
            m_Total.KonKesiKin += m_UriHd(i).KonKesiKin
        Next
        With m_Total
            .KonMikesiKin = g_NykHd.GOKEI_KIN - .KonKesiKin
            .KuriMikesiKin = .MikesiZan + .KonMikesiKin
            SetNumericLabelText(lblKonKesiKin, .KonKesiKin)
            SetNumericLabelText(lblKonMikesiKin, .KonMikesiKin)
            SetNumericLabelText(lblKuriMikesiKin, .KuriMikesiKin)
        End With
        Return 0
    End Function

    ''' <summary>伝票（-1 は全伝票）の未消込の明細を全額消込にする</summary>
    Private Function ChangeKesiKbnToZengaku_All(Optional ByVal PI_HdIdx As Integer = -1) As Integer
        ' Lines not yet fully cleared take the rest of their amount on this receipt; fully cleared
        ' lines are left as they are but still counted into the header.
        Dim errMsg As String = ""
        Dim henko As Boolean = False
        For iHd As Integer = 1 To m_UriHd.Length - 1
            If PI_HdIdx <> -1 AndAlso iHd <> PI_HdIdx Then Continue For
            With m_UriHd(iHd)
                ' Header amounts and change flag are rebuilt from the lines in the loop below.
                .KonKesiKin = 0
                .KesiRui = 0
                .HenkoFlg = False
                For iBd As Integer = 1 To .UriBd.Length - 1
                    With .UriBd(iBd)
                        If .KesiRui <> .MeiKin Then
                            .KesiKbn = genmKesiKbn.All
                            ' This receipt takes what other receipts have not: MeiKin 5,000 with
                            ' OtherKesiKin 2,000 gives KonKesiKin 3,000 and KesiRui 5,000.
                            .KonKesiKin = .MeiKin - .OtherKesiKin
                            .KesiRui = .MeiKin
                            ' The amount goes into this receipt's own entry of the line's clearing
                            ' list; the line counts as changed only while it differs from the
                            ' loaded KESI_KIN_Old, so going back to the loaded amount clears the
                            ' flag.
                            .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN = .KonKesiKin
                            .HenkoFlg = .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN <> .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN_Old
                        End If
                    End With
                    .KonKesiKin += .UriBd(iBd).KonKesiKin
                    .KesiRui += .UriBd(iBd).KesiRui
                    If .UriBd(iBd).HenkoFlg Then .HenkoFlg = True
                Next
                .KesiKbn = genmKesiKbn.All
            End With
        Next
        ' F5 state depends on every slip, so all flags are scanned, not only the slip just
        ' changed.
        For iHd As Integer = 1 To m_UriHd.Length - 1
            If m_UriHd(iHd).HenkoFlg Then henko = True
        Next
        ' Grid first, then F5 state, then totals, the same order every editing path uses.
        If RefreshSpdFromArray(errMsg) <> 0 Then
            MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End If
        ChangeKosinBtnState(henko)
        RefreshTotal()
        Return 0
    End Function

    ''' <summary>伝票（-1 は全伝票）の今回消込額を 0 に戻す</summary>
    Private Function ClearKonKesiKin_All(Optional ByVal PI_HdIdx As Integer = -1) As Integer
        ' Lines drop this receipt's share and fall back to what other receipts cleared, with their
        ' kind recomputed from that: MeiKin 5,000 with OtherKesiKin 2,000 becomes Itibu with
        ' KesiRui 2,000; with OtherKesiKin 0 it becomes Mi.
        Dim errMsg As String = ""
        Dim henko As Boolean = False
        For iHd As Integer = 1 To m_UriHd.Length - 1
            If PI_HdIdx <> -1 AndAlso iHd <> PI_HdIdx Then Continue For
            With m_UriHd(iHd)
                Dim sum As Integer = 0
                .HenkoFlg = False
                For iBd As Integer = 1 To .UriBd.Length - 1
                    With .UriBd(iBd)
                        .KonKesiKin = 0
                        .KesiRui = .OtherKesiKin
                        If .KesiRui = .MeiKin Then
                            .KesiKbn = genmKesiKbn.All
                        ElseIf .KesiRui = 0 Then
                            .KesiKbn = genmKesiKbn.Mi
                        Else
                            .KesiKbn = genmKesiKbn.Itibu
                        End If
                        ' The header kind comes from the line kinds summed as integers: a sum of
                        ' twice the line count gives All, zero gives Mi, anything else Itibu.
                        sum += .KesiKbn
                        .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN = .KonKesiKin
                        .HenkoFlg = .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN <> .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN_Old
                    End With
                    If .UriBd(iBd).HenkoFlg Then .HenkoFlg = True
                Next
                .KonKesiKin = 0
                ' The header's cumulative total reverts to the header's own OtherKesiKin, not to a
                ' sum of the lines.
                .KesiRui = .OtherKesiKin
                If sum = 2 * (.UriBd.Length - 1) Then
                    .KesiKbn = genmKesiKbn.All
                ElseIf sum = 0 Then
                    .KesiKbn = genmKesiKbn.Mi
                Else
                    .KesiKbn = genmKesiKbn.Itibu
                End If
            End With
        Next
        For iHd As Integer = 1 To m_UriHd.Length - 1
            If m_UriHd(iHd).HenkoFlg Then henko = True
        Next
        If RefreshSpdFromArray(errMsg) <> 0 Then
            MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End If
        ChangeKosinBtnState(henko)
        RefreshTotal()
        Return 0
    End Function

    ''' <summary>自動消込：全クリアの後、入金額が尽きるまで上の伝票の明細から順に消し込む</summary>
    Private Function ChangeKesiKbnToZengaku_Jidou() As Integer
        Dim errMsg As String = ""
        Dim henko As Boolean = False
        ' The clear also runs RefreshTotal, so KonMikesiKin starts as the full receipt total and
        ' serves below as the remaining budget, lowered by each line taken.
        ClearKonKesiKin_All()
        For iHd As Integer = 1 To m_UriHd.Length - 1
            ' Once the budget is used up, the remaining slips keep the cleared state from the step
            ' above.
            If m_Total.KonMikesiKin = 0 Then Exit For
            With m_UriHd(iHd)
                .KonKesiKin = 0
                .KesiRui = 0
                .HenkoFlg = False
                Dim sum As Integer = 0
                For iBd As Integer = 1 To .UriBd.Length - 1
                    With .UriBd(iBd)
                        If .KesiRui <> .MeiKin Then
                            ' Trace with a 10,000 budget: a line needing 6,000 is cleared in full,
                            ' leaving 4,000; a line needing 5,000 becomes Itibu taking 4,000;
                            ' later lines become Mi with 0.
                            If .MeiKin - .KesiRui <= m_Total.KonMikesiKin Then
                                .KesiKbn = genmKesiKbn.All
                                .KonKesiKin = .MeiKin - .OtherKesiKin
                                .KesiRui = .MeiKin
                            Else
                                If m_Total.KonMikesiKin <> 0 Then
                                    .KesiKbn = genmKesiKbn.Itibu
                                Else
                                    .KesiKbn = genmKesiKbn.Mi
                                End If
                                .KonKesiKin = m_Total.KonMikesiKin
                                .KesiRui = .OtherKesiKin + .KonKesiKin
                            End If
                            m_Total.KonMikesiKin -= .KonKesiKin
                            .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN = .KonKesiKin
                            .HenkoFlg = .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN <> .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN_Old
                        End If
                        sum += .KesiKbn
                    End With
                    .KonKesiKin += .UriBd(iBd).KonKesiKin
                    .KesiRui += .UriBd(iBd).KesiRui
                    If .UriBd(iBd).HenkoFlg Then .HenkoFlg = True
                Next
                If sum = 2 * (.UriBd.Length - 1) Then
                    .KesiKbn = genmKesiKbn.All
                ElseIf sum = 0 Then
                    .KesiKbn = genmKesiKbn.Mi
                Else
                    .KesiKbn = genmKesiKbn.Itibu
                End If
            End With
        Next
        For iHd As Integer = 1 To m_UriHd.Length - 1
            If m_UriHd(iHd).HenkoFlg Then henko = True
        Next
        If RefreshSpdFromArray(errMsg) <> 0 Then
            MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End If
        ChangeKosinBtnState(henko)
        ' Recomputes the totals from the rows, replacing the budget figure that was counted down
        ' above.
        RefreshTotal()
        Return 0
    End Function

#End Region

#Region "更新"

    ''' <summary>F5 更新：変更された明細の消込を D16_URI_KESI に書き、画面を閉じる</summary>
    Private Sub SubDataUpdate()
        Dim errMsg As String = ""
        Dim msg As String = ""
        Try
            Me.Enabled = False

            ' A nonzero difference between receipt and cleared amount needs confirmation, with No
            ' as the default button.
            If m_Total.KonMikesiKin <> 0 Then
                If MessageBox.Show("入金額と今回消込額に差異があります。この内容で更新してもよろしいですか？", C_GAMEN_NAME,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Exit Try
                End If
            End If

            ' Logged before the write, so the entry is made whatever the update returns.
            FK01_WriteOpeLog("更新", "入金No: " & lblDenNo.Text & ", 得意先コード: " & lblTokskCd.Text)

            ' 0 closes the form; -200 closes after saying all input is lost; -210 keeps it open
            ' and asks for a fresh search through F6; any other result only shows errMsg and stays
            ' open.
            Select Case MDL_D16_001.UpdateDbFromArray(m_UriHd, FK01.gcnnMain.GetSvrTime(False), errMsg)
                Case 0
                    m_bAutoUnload = True
                Case -200
                    msg = "この画面で行った入力は全て無効となります。"
                    m_bAutoUnload = True
                Case -210
                    msg = "取消ボタンを押して検索条件指定へ戻り、再度検索して下さい。"
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Close runs after the messages, and with m_bAutoUnload True, FormClosing skips its
            ' prompts.
            If m_bAutoUnload Then Close()
        End Try
    End Sub

#End Region

End Class
