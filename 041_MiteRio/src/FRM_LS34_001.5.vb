' Builds the ledger titled 未払金元帳, either printed or previewed (F10) or exported to Excel from the
' grid (F11). On F10 a printer is chosen and PrintCommon runs: it checks the template, opens the
' progress form m_frmSyori, fills the condition text m_prtJoken and picks the design sheet and
' sizes. It then calls PrintData, which walks the balance table, finds each code's detail rows and
' writes header, balance-forward, detail and total rows through XlsxReport1, calling KaiPage to
' start a new page. The page and row counters, the design fields and the totals objects m_sirKei
' and m_denKei are shared form state, set in that order. The two Validated handlers keep each code
' range's upper bound from falling below its lower bound.
Imports System.Text
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------
    '　機能：「F10」キー押下時の処理(印刷)
    '   引数：なし
    '---------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        ' Collects the error text of any step; it is shown only in Finally, after the form has
        ' been re-enabled.
        Dim wkMsg As String = ""

        Try
            ' The form stays disabled with a wait cursor until Finally, which runs on every exit,
            ' including the Exit Sub paths below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            'ローカル変数などの宣言
            Dim pr_PrinterName As String = ""
            ' Both are output arguments filled by Com02_CheckWanPrinter: a fallback printer name
            ' and whether it is the default.
            Dim wkWanPrinterIsDefault As Boolean = False
            ' Receives the fallback printer used when the saved name is not returned.
            Dim wkWanPrinter As String = ""

            '全画面共通のプリンタの名前をキーとして取り出す
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", pr_PrinterName)

            ' Holds the printer that is used; it is also handed to the preview dialog.
            Dim wkPrinter As String = ""

            '保存されたプリンタがあればそのプリンタを選択
            wkPrinter = Com02_CheckWanPrinter(pr_PrinterName, wkWanPrinter, wkWanPrinterIsDefault)
            ' An empty result falls back to wkWanPrinter. Only when preview is off and no printer
            ' is found does printing stop, so a preview can still run with an empty printer name.
            ' Exit Sub still runs Finally, which restores the default printer.
            If wkPrinter = "" Then
                wkPrinter = wkWanPrinter
                If Not chkPreview.Checked And wkPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "未払金元帳", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'プリンタを設定する
            FK01_SetDefaultPrinter(wkPrinter)

            '印刷の共通処理
            If (PrintCommon(False, wkMsg) < 0) Then
                Exit Sub
            End If

            'プレビュー画面を開く
            Dim dlg As New FRM_COM01_Preview("未払金元帳", (gstrMyTmpDirNm & "\未払金元帳"), wkPrinter)

            Try
                ' Fetches the document PrintData built under the same name it passed to
                ' Report.Start.
                dlg.SetDocument(XlsxReport1.GetDocument("未払金元帳"))

                ' Preview checked opens a modal viewer; otherwise the document goes straight to
                ' the printer.
                If (chkPreview.Checked = True) Then
                    dlg.ShowDialog(Me)
                Else
                    dlg.PrintDirect()
                End If
            Finally
                ' Disposes the dialog even if SetDocument or printing throws; the outer Catch
                ' still records the error.
                dlg.Dispose()
                dlg = Nothing
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is this method, so the message names where the error was
            ' caught rather than where it was thrown.
            Dim WrkMSg As String = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            wkMsg = WrkMSg

        Finally

            ' Undoes the FK01_SetDefaultPrinter call above on every exit path.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon leaves the progress form open when it exits early, so it is brought
                ' back to the front and closed here; errors while closing are ignored.
                If (m_frmSyori IsNot Nothing) Then
                    Dim hwnd As IntPtr = Me.Handle()
                    Dim strMsg As String = ""

                    FK01_FncToTopGamen(hwnd, strMsg)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '---------------------------------------------------------------------------
    '　機能：「F11Syori」キー押下時の処理
    '　引数：なし
    '---------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        ' Same message pattern as F10: set anywhere, shown once in Finally.
        Dim wkMsg As String = ""

        Try
            'データチェック
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                wkMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            'プリント条件の編集
            m_prtJoken.Length = 0
            ' chkSirsk_Out False selects the payee code range, True the supplier range. Each item
            ' goes on its own line via AppendLine, unlike PrintCommon, which joins them on one
            ' line.
            If (m_Joken.chkSirsk_Out = False) Then
                m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            Else
                m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.AppendLine("仕入先: " & txtSirskCdFr.Text & " " & lblSirskRmFr.Text & "～" & txtSirskCdTo.Text & " " & lblSirskRmTo.Text)
            End If

            '消費税の処理
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.AppendLine("税表示: 調整税")
            Else
                m_prtJoken.AppendLine("税表示: 一括税")
            End If

            'エクセルの出力を行う
            If (SetExceDirectOut(Me, "未払金元帳", Me.spdMain, m_prtJoken, wkMsg) <> 0) Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim WrkMSg As String = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            wkMsg = WrkMSg

        Finally

            Try
                ' This method creates no progress form itself; this only closes one that is still
                ' open.
                If (m_frmSyori IsNot Nothing) Then
                    Dim hwnd As IntPtr = Me.Handle()
                    Dim strMsg As String = ""

                    FK01_FncToTopGamen(hwnd, strMsg)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：印刷の共通処理
    '　戻値：  0:正常終了
    '　　　： -255:(いろいろなエラー)
    '-------------------------------------------------------------------------------
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the last step of the Try is reached, so every GoTo Exit_Function and
        ' the Catch return -255.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'デザインファイルの存在チェック
            If (Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0) Then
                ' PO_ErrMsg is the only error report on this path; the caller shows it.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo Exit_Function
            End If

            '処理中画面を表示する
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' Starts the bar at zero; PrintData later resets its maximum to the number of balance
            ' rows.
            m_frmSyori.SetBarValue(1, 0, 0)

            '出力したページ数
            m_outPageCount = 0

            'プリント条件の編集
            m_prtJoken.Length = 0
            ' Same content as the F11 condition text, but appended on one line with spaces, as it
            ' fills the single **条件 cell.
            If (m_Joken.chkSirsk_Out = False) Then
                m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.Append("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            Else
                m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
                m_prtJoken.Append("仕入先: " & txtSirskCdFr.Text & " " & lblSirskRmFr.Text & "～" & txtSirskCdTo.Text & " " & lblSirskRmTo.Text)
            End If
            '消費税の処理
            If (m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou) Then
                m_prtJoken.Append(" 税表示: 調整税")
            Else
                m_prtJoken.Append(" 税表示: 一括税")
            End If

            '=========== エクセルの設定 ===============================================
            m_Design_StartRow = 9
            m_Design_Rows = 2                              'デザインの行数

            ' gunyUSE_SHA_KESI picks the page-row constant, and the visibility of column 11 on the
            ' grid's first sheet picks one of four design sheets with its column count.
            If gunyUSE_SHA_KESI = 0 Then
                m_Design_PageRow = C_DSN_PAGEROW_KESINASI               '1ページ当たりのカウント数
                If spdMain.Sheets(0).Columns(11).Visible = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI               'デザインのシート名
                    m_Design_Cols = 14
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI_ZANNASI               'デザインのシート名
                    m_Design_Cols = C_DSN_COLS_KESINASI_ZANNASI          'デザインの列数()
                End If
            Else
                m_Design_PageRow = C_DSN_PAGEROW_KESIARI        '1ページ当たりのカウント数
                If spdMain.Sheets(0).Columns(11).Visible = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESIARI
                    m_Design_Cols = C_DSN_COLS_KESIARI
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESIARI_ZANNASI
                    m_Design_Cols = 14
                End If
            End If

            '印刷処理
            If (PrintData(PI_ForExcel) < 0) Then
                GoTo Exit_Function
            End If

            'この時点で画面を前面に戻す
            Dim hwnd As IntPtr = Me.Handle()

            ' PO_ErrMsg is passed as the message argument, so any text this call returns becomes
            ' the caller's error text.
            FK01_FncToTopGamen(hwnd, PO_ErrMsg)

            '処理中画面を閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Reached only after the progress form is closed.
            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            ' The Catch leaves rtn at -255 and the progress form open for the caller's Finally to
            ' close.
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
Exit_Function:
        Return rtn

    End Function

    '-------------------------------------------------------------------------------
    '　機能：実データの印刷を行う
    '　戻値：  0:正常終了
    '　　　： -255:(いろいろなエラー)
    '-------------------------------------------------------------------------------
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim WrkMsg As String = ""

        ' The return value stays -255 on cancel, error or any GoTo Exit_Proc; only a full pass
        ' sets 0.
        PrintData = -255

        Try
            ' dt holds the detail rows and dtZan the balance rows; the outer loop runs over dtZan,
            ' one group per code.
            Dim dt As DataTable = m_ds.Tables(0)
            Dim dtZan As DataTable = m_dsZan.Tables(0)
            ' Local alias of the report component, used for every cell and page call below.
            Dim xls As CellReport = XlsxReport1

            '進捗バーの設定
            m_frmSyori.SetBarValue(dtZan.Rows.Count, 0, 0)

            '--- データの印刷 ------------------------------------------------------------
            xls.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' Report.Start, File, Page.Start on the chosen design sheet and Page.Repeat must come
            ' before any cell is written; KaiPage repeats the Repeat call after each Page.Next.
            xls.Report.Start(ReportMode.Speed, "未払金元帳")
            xls.Report.File()
            xls.Page.Start(m_Design_ShtNm, "1")
            xls.Page.Repeat(1, m_Design_PageRow)
            ' Rows written on the current page; KaiPage adds it to m_Design_StartRow to find the
            ' next free row and resets it to 0 on a new page.
            m_xlsOutRowCount = 0      'Excel出力時の出力行数

            '対象データ件数分ループ
            For i As Integer = 0 To dtZan.Rows.Count - 1

                Dim di As Integer
                Dim dri As DataRow
                ' Linear search for the first detail row whose trimmed code equals the balance
                ' row's. dri stays Nothing when the code has no details; the loop further down
                ' relies on a code's detail rows being contiguous from dri.
                If m_Joken.chkSirsk_Out = False Then
                    dri = Nothing
                    '支払先の場合
                    For di = 0 To dt.Rows.Count - 1
                        If (Trim(dtZan.Rows(i).Item("SIHSK_CD")) = Trim(dt.Rows(di).Item("SIHSK_CD"))) Then
                            '再セット
                            dri = dt.Rows(di)
                            Exit For
                        End If
                    Next
                Else
                    dri = Nothing
                    '仕入先の場合
                    For di = 0 To dt.Rows.Count - 1
                        ' Supplier mode matches on SIRSK_CD with the same search.
                        If (Trim(dtZan.Rows(i).Item("SIRSK_CD")) = Trim(dt.Rows(di).Item("SIRSK_CD"))) Then
                            '再セット
                            dri = dt.Rows(di)
                            Exit For
                        End If
                    Next
                End If

                '除外条件のチェック
                If (m_Joken.chkSirsk_Out = False) Then
                    ' Payee mode skips a code when any chosen rule holds: zero opening balance, no
                    ' detail rows, or zero closing balance. For example, with Jogai_EndZan0 on and
                    ' MIHA_END_ZAN 0, the code is skipped even if it has details.
                    If (m_Joken.Jogai_StartZan0 = True And CDec(dtZan.Rows(i).Item("MIHA_START_ZAN")) = 0) _
                    OrElse (m_Joken.Jogai_Hassei0 = True And dri Is Nothing) _
                    OrElse (m_Joken.Jogai_EndZan0 = True And CDec(dtZan.Rows(i).Item("MIHA_END_ZAN")) = 0) Then
                        GoTo Next_Data
                    End If
                    ' Jogai_All0 skips only a code with no detail rows and both balances zero.
                    If ((m_Joken.Jogai_All0 = True AndAlso dri Is Nothing AndAlso CDec(dtZan.Rows(i).Item("MIHA_START_ZAN")) = 0) And CDec(dtZan.Rows(i).Item("MIHA_END_ZAN")) = 0) = True Then
                        GoTo Next_Data
                    End If
                Else
                    '仕入先の場合
                    If (m_Joken.Jogai_Hassei0 = True And dri Is Nothing) Then
                        GoTo Next_Data
                    End If
                End If

                '----- 新しい仕入先の場合 -----
                m_sirKei.Initialize(False, dtZan.Rows(i), 0D)
                ' The first printed code uses the first page as is; each later code calls KaiPage
                ' with True, which forces a new page, so every code starts on its own page.
                If (m_outPageCount = 0) Then
                    m_outPageCount += 1

                    xls.Cell("**会社コード").Value = gstrKaiCd
                    xls.Cell("**会社略名").Value = gstrKaiRyk
                    xls.Cell("**条件").Value = m_prtJoken
                    xls.Cell("**規格・型番名称").Value = gstrKIKAKU_TITLE
                    ' The invariant culture fixes the yyyy/MM/dd separators whatever the machine
                    ' settings are.
                    xls.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                    xls.Cell("**仕入先コード").Value = m_sirKei.SirskCd
                    xls.Cell("**仕入先名１、２").Value = m_sirKei.SirskNm1 & " " & m_sirKei.SirskNm2
                    If (m_Joken.chkSirsk_Out = False) Then
                        '未払金元帳
                        xls.Cell("**未払残高").Value = "未払残高"
                    End If
                    ' Bikou_Up 0 and Sirsk set the column heading; any other value leaves the
                    ' template text in place.
                    If m_Joken.Bikou_Up = 0 Then
                        xls.Cell("**直送先仕入先名").Value = "直送先名1"
                    ElseIf m_Joken.Bikou_Up = Bikou_Up_Hyo.Sirsk Then
                        xls.Cell("**直送先仕入先名").Value = "仕入先コード＋仕入先略名"
                    End If
                    'エクセル出力の場合
                    If (PI_ForExcel = True) Then
                        ' The per-sheet name cell is filled only for Excel output.
                        xls.Cell("**エクセル出力時改シート名").Value = (m_sirKei.SirskCd & " " & m_sirKei.SirskRm)
                    End If
                Else
                    KaiPage(True, PI_ForExcel)
                End If

                ' Only payee mode prints the opening-balance row.
                If Not m_Joken.chkSirsk_Out Then
                    '期首残高行の印刷を行う
                    If (PrintRowKurikosi(WrkMsg) < 0) Then
                        GoTo Exit_Proc
                    End If
                End If

                Dim rowNo As Integer
                Dim cntBef As String
                Dim noBef As Integer
                '-------------------------------------------------------------------
                ' データテーブルを操作して明細行の印刷を行う
                '-------------------------------------------------------------------
                If dri Is Nothing Then
                    ' With no details the slip totals start empty, and control goes straight to
                    ' the code total below.
                    m_denKei.Initialize(True, Nothing, 0D)
                Else
                    ' The slip totals start from the code's opening balance.
                    m_denKei.Initialize(True, dri, m_sirKei.MihaStartZan)

                    rowNo = dt.Rows.IndexOf(dri)

                    ' cntBef and noBef hold the previous row's DATA_TYPE and DATA_NO; rows sharing
                    ' both belong to the same slip.
                    cntBef = ""
                    noBef = 0

                    If m_Joken.chkSirsk_Out Then
                        '仕入先の場合

                        'データ数分ループ
                        While (rowNo <= dt.Rows.Count - 1 AndAlso m_sirKei.SirskCd = Trim(dt.Rows(rowNo).Item("SIRSK_CD")))

                            '----- 伝票合計の印刷 -----
                            If cntBef = CStr(dt.Rows(rowNo).Item("DATA_TYPE")) And noBef = CInt(dt.Rows(rowNo).Item("DATA_NO")) Then
                                ' A continuing slip prints its line except in Denpyo mode, which
                                ' shows slip totals only.
                                If m_Joken.DenKei = DenpyoKei.Denpyo Then
                                Else
                                    If (PrintRowMeisai(dt.Rows(rowNo), WrkMsg) < 0) Then
                                        GoTo Exit_Proc
                                    End If
                                End If
                            Else
                                '1回目はスルーする
                                If rowNo <> dt.Rows.IndexOf(dri) Then
                                    '"行なし伝票単位表示" 以外
                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then

                                        If (PrintRowKei(False, WrkMsg) < 0) Then
                                            GoTo Exit_Proc
                                        End If

                                    End If
                                    CalcAddSirKei()

                                    m_denKei.Initialize(True, dt.Rows(rowNo), m_sirKei.MihaCurrentZan)
                                End If


                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    '----- 明細の印刷 -----
                                    If (PrintRowMeisai(dt.Rows(rowNo), WrkMsg) < 0) Then
                                        GoTo Exit_Proc
                                    End If
                                End If
                            End If

                            '----- 伝票計に加算する -----
                            CalcAddDenKei(dt.Rows(rowNo))

                            cntBef = CStr(dt.Rows(rowNo).Item("DATA_TYPE"))
                            noBef = CInt(dt.Rows(rowNo).Item("DATA_NO"))
                            rowNo = rowNo + 1
                        End While
                    Else
                        '支払先の場合

                        'データ数分ループ
                        While (rowNo <= dt.Rows.Count - 1 AndAlso m_sirKei.SirskCd = Trim(dt.Rows(rowNo).Item("SIHSK_CD")))

                            '----- 伝票合計の印刷 -----
                            If cntBef = CStr(dt.Rows(rowNo).Item("DATA_TYPE")) And noBef = CInt(dt.Rows(rowNo).Item("DATA_NO")) Then
                                If m_Joken.DenKei = DenpyoKei.Denpyo Then
                                Else
                                    If (PrintRowMeisai(dt.Rows(rowNo), WrkMsg) < 0) Then
                                        GoTo Exit_Proc
                                    End If
                                End If
                            Else
                                '1回目はスルーする
                                If rowNo <> dt.Rows.IndexOf(dri) Then
                                    '"行なし伝票単位表示" 以外
                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then

                                        If (PrintRowKei(False, WrkMsg) < 0) Then
                                            GoTo Exit_Proc
                                        End If

                                    End If
                                    CalcAddSirKei()

                                    m_denKei.Initialize(True, dt.Rows(rowNo), m_sirKei.MihaCurrentZan)
                                End If

                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    '----- 明細の印刷 -----
                                    If (PrintRowMeisai(dt.Rows(rowNo), WrkMsg) < 0) Then
                                        GoTo Exit_Proc
                                    End If
                                End If
                            End If

                            '----- 伝票計に加算する -----
                            CalcAddDenKei(dt.Rows(rowNo))

                            cntBef = CStr(dt.Rows(rowNo).Item("DATA_TYPE"))
                            noBef = CInt(dt.Rows(rowNo).Item("DATA_NO"))
                            rowNo = rowNo + 1
                        End While
                    End If

                    '最終の伝票計
                    If (m_Joken.DenKei <> DenpyoKei.Meisai AndAlso PrintRowKei(False, WrkMsg) < 0) Then
                        GoTo Exit_Proc
                    End If
                End If
                ' Folds the last slip into the code totals, then prints the code total row with
                ' True.
                CalcAddSirKei()
                If PrintRowKei(True, WrkMsg) < 0 Then
                    GoTo Exit_Proc
                End If

' Skipped codes jump here so the progress bar still counts them.
Next_Data:
                '進捗バーの表示
                m_frmSyori.CountUp(0)
                ' Lets the progress form repaint and register a click on its cancel button.
                Application.DoEvents()

                '中止ボタン押下チェック
                If (m_frmSyori.CancelClicked() = True) Then
                    ' Cancel sets the message and leaves the result at -255.
                    WrkMsg = "処理を中止しました。"
                    GoTo Exit_Proc
                End If
            Next

            '--- 後書き ------------------------------------------------------------------
            'レポート終了
            With xls
                ' Ending the page and report completes the document that the F10 path fetches with
                ' GetDocument.
                .Page.End()
                .Report.End()
            End With
            xls = Nothing

            PrintData = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            WrkMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            GoTo Exit_Proc
        Finally
            Try
                ' Ends the report on every exit path, including cancel and errors; exceptions from
                ' these calls are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            ' Errors are shown here, which is why PrintCommon does not set its own message for a
            ' PrintData failure.
            If WrkMsg <> "" Then
                MessageBox.Show(WrkMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Exit_Proc:
    End Function

    '-------------------------------------------------------------------------------
    '　機能：改ページの処理
    '　戻値：True :改ページした
    '　　　：False:改ページしていない
    '-------------------------------------------------------------------------------
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' False unless a page break is made.
        KaiPage = False

        '明細の開始行が1ページのカウント数を超えたか？
        '１行明細と２行明細では明細の開始行は異なる
        Dim startRow As Integer
        ' The next free sheet row; for example, with 0 rows written it is 9, the first detail row.
        startRow = m_xlsOutRowCount + m_Design_StartRow

        Dim xls As CellReport = XlsxReport1

        ' Breaks when forced, when the start row has reached m_Design_PageRow, or when a block of
        ' m_Design_Rows would pass it. With 2 rows, a start at PageRow-1 still fits because its
        ' last row equals PageRow.
        If PI_MustKaiPage Or startRow >= m_Design_PageRow Or (startRow + (m_Design_Rows - 1)) > m_Design_PageRow Then
            '次のレポート(ページ)へ移行する
            xls.Page.Next()
            '見出し行の繰り返し設定
            xls.Page.Repeat(1, m_Design_PageRow)
            ' The new page gets the same header cells PrintData writes on the first page, using
            ' the current m_sirKei.
            xls.Cell("**会社コード").Value = gstrKaiCd
            xls.Cell("**会社略名").Value = gstrKaiRyk
            xls.Cell("**条件").Value = m_prtJoken
            xls.Cell("**規格・型番名称").Value = gstrKIKAKU_TITLE
            xls.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            xls.Cell("**仕入先コード").Value = m_sirKei.SirskCd
            xls.Cell("**仕入先名１、２").Value = m_sirKei.SirskNm1 & " " & m_sirKei.SirskNm2
            If (m_Joken.chkSirsk_Out = False) Then
                xls.Cell("**未払残高").Value = "未払残高"
            End If
            If m_Joken.Bikou_Up = 0 Then
                xls.Cell("**直送先仕入先名").Value = "直送先名1"
            ElseIf m_Joken.Bikou_Up = Bikou_Up_Hyo.Sirsk Then
                xls.Cell("**直送先仕入先名").Value = "仕入先コード＋仕入先略名"
            End If
            'エクセル出力の場合
            If (PI_ReplaceKaiSheetNm = True) Then
                xls.Cell("**エクセル出力時改シート名").Value = (m_sirKei.SirskCd & " " & m_sirKei.SirskRm)
            End If

            ' Counts the page and restarts the row count, so the next row lands at
            ' m_Design_StartRow.
            m_outPageCount += 1
            m_xlsOutRowCount = 0
            KaiPage = True
        End If
        xls = Nothing
    End Function

    '-------------------------------------------------------------------------------
    '　機能：明細の最終行の下に罫線をひく
    '　戻値：  0:正常終了
    '　　　： -255:(いろいろなエラー)
    '-------------------------------------------------------------------------------
    Private Function PrintKeisen() As Integer
        ' Error text shown in Finally; the result stays -255 unless all border calls succeed.
        Dim WrkMsg As String = ""

        PrintKeisen = -255

        Try

            With XlsxReport1
                '=========== 後書き ================================================================
                Dim wkBorder As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim wkLeft As Integer = 1
                ' Targets the last written block: with start 9 and 4 rows written, top is 12 and
                ' bottom 13 for a 2-row design; right is column m_Design_Cols.
                Dim wkTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim wkRight As Integer = wkLeft + m_Design_Cols - 1
                Dim wkBottom As Integer = wkTop + (m_Design_Rows - 1)

                ' Draws the right edge over the whole block, then the top, bottom, left and right
                ' edges of the box separately.
                .Pos(wkLeft, wkTop, wkRight, wkBottom).Attr.LineRight(wkBorder, xlColor.Black)     '罫囲み
                .Pos(wkLeft, wkTop, wkRight, wkTop).Attr.LineTop(wkBorder, xlColor.Black)          '上罫線
                .Pos(wkLeft, wkBottom, wkRight, wkBottom).Attr.LineBottom(wkBorder, xlColor.Black) '下罫線
                .Pos(wkLeft, wkTop, wkLeft, wkBottom).Attr.LineLeft(wkBorder, xlColor.Black)       '左罫線
                .Pos(wkRight, wkTop, wkRight, wkBottom).Attr.LineRight(wkBorder, xlColor.Black)    '右罫線
            End With

            PrintKeisen = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            WrkMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType().ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            GoTo Exit_Proc
        Finally
            If WrkMsg <> "" Then
                MessageBox.Show(WrkMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Exit_Proc:
    End Function

    '-------------------------------------------------------------------------------
    '　機能：帳票固有のエラー処理
    '-------------------------------------------------------------------------------
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by the component are handed to the shared handler together with the
        ' component.
        Com02_JudgeVBReportError(XlsxReport1, e)

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：検証操作イベント
    '　　　：下限以下の支払先コードはセットしない。
    '　　　：下限以上なので上限値をセットする。
    '　戻値：無し
    '-------------------------------------------------------------------------------
    Private Sub txtSihskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSihskCdFr.Validated
        ' A string comparison, so codes order by character, not by number: "9" is greater than
        ' "10". A raised upper bound also takes the lower bound's name label.
        If (txtSihskCdTo.Text < txtSihskCdFr.Text) Then
            txtSihskCdTo.Text = txtSihskCdFr.Text
            lblSihskRmTo.Text = lblSihskRmFr.Text
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：検証操作イベント
    '　　　：下限以下の仕入先コードはセットしない。
    '　　　：下限以上なので上限値をセットする。
    '　戻値：無し
    '-------------------------------------------------------------------------------
    Private Sub txtSirskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSirskCdFr.Validated
        ' Same rule for the supplier range: the upper code and its name label follow the lower
        ' ones when the upper is smaller.
        If (txtSirskCdTo.Text < txtSirskCdFr.Text) Then
            txtSirskCdTo.Text = txtSirskCdFr.Text
            lblSirskRmTo.Text = lblSirskRmFr.Text
        End If
    End Sub
End Class
