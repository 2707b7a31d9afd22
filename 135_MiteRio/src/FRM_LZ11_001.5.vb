' Holds the product stock list form's actions other than searching: opening the product ledger
' program for a double-clicked grid row, printing through a preview window, and Excel output of
' the grid. A double-click finds the warehouse and product for the row, checks through FK01 that
' the ledger program is neither already shown nor registered elsewhere, and launches its
' executable with a positional argument string. It then polls the active-program table through
' ReadPgHandle until the new program registers. F10 picks a printer and calls PrintCommon, which
' fills shared print fields from m_Joken, creates the progress window m_frmSyori and calls
' PrintData; the F10 and F11 handlers close m_frmSyori in their Finally blocks if PrintCommon
' could not close it itself. Each handler disables the form while it works and re-enables it in
' Finally, where any collected error message is also shown.
Partial Public Class FRM_LZ11_001
    Inherits FRM_COM01_001

    ''---- 印刷処理用変数群

    ''' <summary>
    ''' 売上台帳起動ボタン
    ''' --> 売上台帳表示中でなければ、売上台帳照会（入力させない）をたちあげる
    '''      キーは、日付、倉庫、商品(行末にあるもの）
    ''' </summary>
    ''' <param name="sender">イベントソース。</param>
    ''' <param name="e">イベントデータ。</param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim WinHandle As IntPtr

        Dim errMsg As String = ""
        Dim FncNo As Int32
        Dim RtnCode As Int32        'bug_728 2021/8/18 戻り値をチェックする

        Dim strThisProgramId As String
        Dim strKidouPG_ID As String
        Dim strKidouPG_EXE As String

        Dim strKEY1 As String         'キー(DataSet用)

        Dim t_URiKeyCd As String = ""
        Try
            'Bug_486 2021/1/21 商台使用権限を確認
            If Not FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Zaidai) Then
                Exit Sub
            End If

            ' With per-warehouse paging each sheet is named after a warehouse, so the warehouse
            ' code is found by matching the active sheet's name to SOUKO_RM in m_dsGroup. The loop
            ' does not stop at a match, so if several rows share a name the last one wins. With no
            ' match the key stays empty.
            If m_Joken.KaiPage_Souko Then    '2022/11/14
                Dim nowSheetName As String
                nowSheetName = spdMain.ActiveSheet.SheetName
                For scnt As Integer = 0 To m_dsGroup.Tables(0).Rows.Count - 1
                    If nowSheetName = Trim(CType(m_dsGroup.Tables(0).Rows(scnt).Item("SOUKO_RM"), String)) Then
                        t_URiKeyCd = Trim(CType(m_dsGroup.Tables(0).Rows(scnt).Item("SOUKO_CD"), String))
                    End If
                Next
            Else
                t_URiKeyCd = Trim(txtSoukoCd.Text)
            End If

            ' An empty key means all warehouses and is sent as the literal "Blank", so the
            ' argument still takes its position in the space-separated string.
            If t_URiKeyCd = "" Then t_URiKeyCd = "Blank"  '全倉庫

            ' キー取得
            strKEY1 = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)  '商品コード

            ' Rows with no product code in column 0 open nothing.
            If strKEY1 = "" Then Exit Sub

            ' Every Exit Sub after this point still runs the Finally block, which re-enables the
            ' form and restores the cursor.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' 売上台帳用のパラメータ設定
            '日付、倉庫、商品
            strThisProgramId = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & "0" & " " _
                & t_URiKeyCd & " " & strKEY1 & " " & m_Joken.KikanFr & " " & m_Joken.KikanTo & " " + "0" & " " & "Blank" & " " & m_Joken.SellByYmd_Fr & " " & m_Joken.SellByYmd_To

            '売上台帳の表示、処理判断
            FncNo = FK01.FK01_FncCheckHyojiPG(C_URIDAI_PGID, WinHandle, errMsg)
            ' A negative result ends silently unless the check has put text in errMsg, which
            ' Finally then shows.
            If FncNo < 0 Then
                Exit Sub
            End If

            ' Result 15 means the ledger is already displayed on this terminal, so a second copy
            ' is not started.
            If FncNo = 15 Then
                '表示中（処理中）の場合は処理をしない
                MessageBox.Show("商品台帳は表示中です。先に閉じてください", "商品在庫一覧表", _
                                System.Windows.Forms.MessageBoxButtons.OK, _
                                System.Windows.Forms.MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' 未起動の場合は売上台帳を起動する
            strKidouPG_ID = ""
            strKidouPG_EXE = ""
            '商品台帳起動
            Dim m_dai_BlackPg_Flg As Boolean      '黒表示のPGかどうか（商品台帳のRitacaretキー操作の設定）
            m_dai_BlackPg_Flg = False
            RtnCode = FK01.FK01_FncEntry_PGID(C_URIDAI_PGID, strKidouPG_ID, strKidouPG_EXE, errMsg, m_dai_BlackPg_Flg)
            ' A nonzero result stops the launch. Only a positive result, meaning another terminal
            ' has the program running, gets a message built here, and Finally shows it.
            If RtnCode <> 0 Then
                ' 他の端末で起動している場合
                If RtnCode > 0 Then
                    errMsg = "他の端末で 『" & strKidouPG_EXE & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『商品台帳』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Using disposes only the Process object; the started program keeps running.
            Using startedProc As Process = Process.Start(m_exePath_Zaidai, strThisProgramId)
                If startedProc Is Nothing Then
                    errMsg = "プログラムの起動に失敗しました。" & vbCrLf & errMsg
                    Exit Sub
                End If
            End Using

            '起動PGテーブルにInsert完了までループ
            Dim iLoopCount As Integer = 0

            ' Each pass waits 100 ms before checking whether the new program has registered. After
            ' 51 results of 15 the loop gives up silently, about 5.1 seconds in all.
            Do
                Threading.Thread.Sleep(100)

                '起動PGにPG_ID登録チェック
                FncNo = ReadPgHandle(C_URIDAI_PGID, errMsg)
                Select Case FncNo
                    Case 0
                        Exit Do
                    Case 15
                        iLoopCount = iLoopCount + 1
                        'ループ制限にかかったら終了
                        If iLoopCount > 50 Then
                            Exit Do
                        End If
                    ' ReadPgHandle has already displayed its own error, so errMsg, which it filled
                    ' by reference, is cleared to keep Finally from showing the same message
                    ' twice.
                    Case Else
                        errMsg = ""
                        Exit Sub
                End Select

            Loop

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the type and
            ' method where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If Not errMsg = "" Then
                MessageBox.Show(errMsg, "商品在庫一覧表", _
                    System.Windows.Forms.MessageBoxButtons.OK, _
                    System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' GRPに紐づく、自身のプログラムIDに紐づくPGハンドルＩＤを読む
    ''' （売上台帳起動時のチェック用）
    ''' </summary>
    ''' <param name="PI_PgId">プログラムID</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常　-255:エラー　15:処理中</returns>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Int32

        ' Returns 0 when a row for this program, terminal and company has a nonzero HWND, 15 when
        ' the adapter reports Com01Err.Inv, and -255 for any error. Errors are also shown here in
        ' Finally.
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim retc As Com01Def.Com01Err

        ' デフォルトはエラー
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' The ID is trimmed first, so an ID made only of spaces counts as missing.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            strSQL = ""
            strSQL = strSQL & "Select HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 And "
            ' Each value is embedded in the SQL with its single quotes doubled, so a quote inside
            ' a value cannot end the literal early.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            retc = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")   '※毎回臨時出力したくない（GP）

            If retc < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf retc = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                Exit Function
            End If

            ' Reaching here without an error or the Inv code means the program has registered.
            ReadPgHandle = 0 ' 正常終了

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Because the message is displayed here, callers that also show messages must clear
            ' PO_ErrMsg first, as the double-click loop does.
            If Not PO_ErrMsg = "" Then
                MessageBox.Show(PO_ErrMsg, "商品在庫一覧表", _
                    System.Windows.Forms.MessageBoxButtons.OK, _
                    System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ｆ５キー押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub
    ''' <summary>
    ''' Ｆ６キー押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        ''実行キー非表示としているが、一応作っとく
    End Sub

    ''' <summary>
    ''' Ｆ８キー押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' Ｆ９キー押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub


    ''' <summary>
    ''' Ｆ１０キー押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim errMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim printerName As String = ""
            ' The printer used last is stored in the program's ini file under a section named
            ' after this form.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", printerName)

            Dim chgFl As Boolean = False
            Dim defNm As String = ""
            ' An empty result means the saved printer is not usable; the fallback name comes back
            ' in defNm.
            Dim selPrinterName As String = Com02.Com02_CheckWanPrinter(printerName, defNm, chgFl)

            If selPrinterName = "" Then
                selPrinterName = defNm

                ' With preview on, the run continues even without a printer, because the user can
                ' still view the report.
                If chkPreview.Checked = False And selPrinterName = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                        "プリンタを設定してください", "商品在庫一覧表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer becomes the default before the report is built.
            FK01.FK01_SetDefaultPrinter(selPrinterName)

            ' 印刷処理
            If PrintCommon(False, errMsg) < 0 Then
                Exit Sub
            End If
            FK01.FK01_WriteOpeLog("印刷", "期間: " + txtYmdFr.Text + ", 商品コード: " + txtHinCdFr.Text + " ～ " + txtHinCdTo.Text)

            ' The second argument combines the temp directory with the report title.
            Dim preview As New FRM_COM01_Preview("商品在庫一覧表", FK01.gstrMyTmpDirNm & "\商品在庫一覧表", selPrinterName)
            Try
                preview.SetDocument(XlsxReport1.GetDocument("商品在庫一覧表"))
                ' Preview shows the document modally with this form as owner; otherwise it prints
                ' at once without showing the window.
                If chkPreview.Checked = True Then
                    Dim reportPage As System.Windows.Forms.Form = Me
                    preview.ShowDialog(reportPage)
                Else
                    'プレビュー画面(非表示)を印刷
                    preview.PrintDirect()
                End If
            Finally
                ' The inner Finally disposes the preview even if showing or printing throws.
                preview.Dispose()
                preview = Nothing
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' m_frmSyori is still set only when PrintCommon left early. Errors while closing
                ' it are swallowed so that re-enabling the form always runs.
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If Not errMsg = "" Then
                MessageBox.Show(errMsg, "商品在庫一覧表", _
                    System.Windows.Forms.MessageBoxButtons.OK, _
                    System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ｆ１１キー押下時の処理。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim errMsg As String = ""
        ' Each set condition goes on its own line of the Excel header. The product range appears
        ' only when its upper bound is set, and the sell-by range when either end is set.
        Dim sbHead As New System.Text.StringBuilder

        Try
            '処理中ウィンドウの表示
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            With m_Joken
                sbHead.Length = 0
                sbHead.AppendLine("期間：" + Com06.Com06_DayFmt(.KikanFr) + "～" + Com06.Com06_DayFmt(.KikanTo))
                sbHead.AppendLine("帳票種類：" + cboTyohyo.Items(.Tyohyo).Text)
                If .LotFlFukumu = True Then
                    sbHead.AppendLine("LOT区分：LOT商品を含む")
                End If
                If .SoukoCd <> "" Then
                    sbHead.AppendLine("倉庫：" + .SoukoCd)
                End If
                If .LotAimai <> "" Then
                    sbHead.AppendLine("LOTNo：" + .LotAimai + "を含む")
                End If
                If .HinCdTo <> "" Then
                    sbHead.AppendLine("商品コード：" + .HinCdFr + "～" + .HinCdTo)
                End If
                If .SellByYmd_Fr <> "" Or .SellByYmd_To <> "" Then
                    sbHead.AppendLine("賞味期限：" + Com06.Com06_DayFmt(.SellByYmd_Fr) + "～" + Com06.Com06_DayFmt(.SellByYmd_To))
                End If
                If .HinKbn1 <> "" Or .HinKbn2 <> "" Or .HinKbn3 <> "" Or .HinKbn4 <> "" Or .HinKbn5 <> "" Then
                    ' The five class labels come from gstrHIN_KBN1 to 5 and are printed together,
                    ' empty values included, as soon as any one is set.
                    sbHead.AppendLine(gstrHIN_KBN1 + ":" + .HinKbn1 + " " + gstrHIN_KBN2 + ":" + .HinKbn2 + " " + gstrHIN_KBN3 + ":" + .HinKbn3 + " " + _
                                      gstrHIN_KBN4 + ":" + .HinKbn4 + " " + gstrHIN_KBN5 + ":" + .HinKbn5)
                End If
                If .HinBnrCd1 <> "" Or .HinBnrCd2 <> "" Or .HinBnrCd3 <> "" Or .HinBnrCd4 <> "" Or .HinBnrCd5 <> "" Or .HinBnrCd6 <> "" Then
                    sbHead.AppendLine(gstrHIN_BNR1 + ":" + .HinBnrCd1 + " " + gstrHIN_BNR2 + ":" + .HinBnrCd2 + " " + gstrHIN_BNR3 + ":" + .HinBnrCd3 + " " + _
                                      gstrHIN_BNR4 + ":" + .HinBnrCd4 + " " + gstrHIN_BNR5 + ":" + .HinBnrCd5 + " " + gstrHIN_BNR6 + ":" + .HinBnrCd6)
                End If
            End With

            'ログ出力
            FK01.FK01_WriteOpeLog("エクセル", "期間: " + txtYmdFr.Text + ", 商品コード: " + txtHinCdFr.Text + " ～ " + txtHinCdTo.Text)


            '出力
            Com08.SetExceDirectOut(Me, "在庫一覧表", spdMain, sbHead, errMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' F11 does not create the progress window, but one left open by a failed print run
                ' is closed here.
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If Not errMsg = "" Then
                MessageBox.Show(errMsg, "商品在庫一覧表", _
                     System.Windows.Forms.MessageBoxButtons.OK, _
                     System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 印刷共通メイン処理
    ''' </summary>
    ''' <param name="PI_ForExcel">Ｉ／Ｐ：エクセル用処理と判断するため</param>
    ''' <param name="PO_ErrMsg">Ｏ／Ｐ：エラーメッセージ</param>
    ''' <returns>0:OK, <0:中断・起動しないor起動失敗, >0:エラー</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Int32

        ' Returns 0 on success and -255 otherwise. An exception caught below sets only PO_ErrMsg,
        ' so the -255 remains.
        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            '既定のデザインxlsxファイルがあるかどうか(存在するか)をチェックする
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\\FkHb_ListFmtLZ11_商品在庫一覧表.xlsx", False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\\FkHb_ListFmtLZ11_商品在庫一覧表.xlsx" & ")"
                Exit Function
            End If

            ' The progress window stays open through PrintData and is closed below only on
            ' success; otherwise the caller must close it.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            m_outPageCount = 0

            'ヘッダ見出しの作成
            'あとは、sdOutPut処理の最後で、１ページ分である「キー１が空でキー２がLS_totalである行」を求めページ数とする

            With m_Joken
                ' Conditions are joined with spaces on one line. The sell-by range is added with
                ' AppendLine, so any class or classification terms after it begin on a new line.
                m_prtJoken.Length = 0
                m_prtJoken.Append("帳票種類：" + cboTyohyo.Items(.Tyohyo).Text + " ")
                If .LotFlFukumu = True Then
                    m_prtJoken.Append("LOT区分：LOT商品を含む ")
                End If
                If .SoukoCd <> "" Then
                    m_prtJoken.Append("倉庫：" + .SoukoCd + " ")
                End If
                If .LotAimai <> "" Then
                    m_prtJoken.Append("LOTNo：" + .LotAimai + "を含む ")
                End If
                If .HinCdTo <> "" Then
                    m_prtJoken.Append("商品コード：" + .HinCdFr + "～" + .HinCdTo + " ")
                End If
                If .SellByYmd_Fr <> "" Or .SellByYmd_To <> "" Then
                    m_prtJoken.AppendLine("賞味期限：" + Com06.Com06_DayFmt(.SellByYmd_Fr) + "～" + Com06.Com06_DayFmt(.SellByYmd_To))
                End If
                If .HinKbn1 <> "" Or .HinKbn2 <> "" Or .HinKbn3 <> "" Or .HinKbn4 <> "" Or .HinKbn5 <> "" Then
                    m_prtJoken.Append(gstrHIN_KBN1 + ":" + .HinKbn1 + " " + gstrHIN_KBN2 + ":" + .HinKbn2 + " " + gstrHIN_KBN3 + ":" + .HinKbn3 + " " + _
                                      gstrHIN_KBN4 + ":" + .HinKbn4 + " " + gstrHIN_KBN5 + ":" + .HinKbn5 + " ")
                End If
                If .HinBnrCd1 <> "" Or .HinBnrCd2 <> "" Or .HinBnrCd3 <> "" Or .HinBnrCd4 <> "" Or .HinBnrCd5 <> "" Or .HinBnrCd6 <> "" Then
                    m_prtJoken.Append(gstrHIN_BNR1 + ":" + .HinBnrCd1 + " " + gstrHIN_BNR2 + ":" + .HinBnrCd2 + " " + gstrHIN_BNR3 + ":" + .HinBnrCd3 + " " + _
                                      gstrHIN_BNR4 + ":" + .HinBnrCd4 + " " + gstrHIN_BNR5 + ":" + .HinBnrCd5 + " " + gstrHIN_BNR6 + ":" + .HinBnrCd6 + " ")
                End If
            End With

            ' These layout values, with the columns and sheet name chosen below, are shared fields
            ' set here for PrintData to use.
            m_Design_StartRow = 7   'cnt_StartRow 初期値
            m_Design_Rows = 2       'cnt_Rows 初期値

            m_Design_PageRow = C_DSN_PAGEROW

            ' Only the product and lot report types are handled. Any other value leaves the
            ' columns and sheet name from the previous run.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                    m_Design_Cols = C_DSN_COLS_HIN    'cnt_Cols 初期値
                    m_Design_SheetNm = "商品別"
                Case TyohyoSyu.Lot
                    m_Design_Cols = C_DSN_COLS_LOT    'cnt_Cols 初期値
                    m_Design_SheetNm = "ロット別"
            End Select


            ' A negative result leaves PO_ErrMsg as set by any earlier step, and PrintCommon
            ' returns -255.
            If PrintData(PI_ForExcel) < 0 Then
                Exit Function
            End If

            ' The form is brought back to the front before the progress window closes, so focus
            ' returns to it.
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

End Class
