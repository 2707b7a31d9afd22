''' <summary>
''' Shows a read-only grid of billing history for the customer held in g_SansyoInfo, with one row
''' per billing close date. The constructor runs MyInitialize, which sets up spd1_Main and the
''' customer labels and then calls SpdDataSetting. SpdDataSetting reads summed R12_SEIQ amounts
''' grouped by date and slip class, and carries a running balance forward from row to row. An error
''' message from either step comes back by reference to the constructor, which shows it and sets
''' DialogResult to Abort. Escape or the close button closes the form.
''' </summary>
Public Class FRM_LU10_002
    Private Const C_GAMEN_NAME As String = "請求額参考"
#Region "列挙体定義"
    ''' <summary>
    ''' Grid column positions; ColCnt follows KON_SEIQ, so it equals 7 and gives the column count.
    ''' </summary>
    Private Enum colIdx
        SIME_YMD = 0    '締日
        ZEN_ZAN         '前回請求額
        NYU_KIN         '入金額
        KURIKOSI        '繰越金額
        URI_KIN         '今回売上金額
        URI_ZEI         '内消費税額
        KON_SEIQ        '今回請求額
        ColCnt
    End Enum
#End Region

#Region "初期処理"
    Public Sub New()
        InitializeComponent()

        Dim sError As String = ""

        Try
            ' 初期処理
            MyInitialize(sError)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            sError = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            ' Only a non-empty message counts as failure, so a nonzero return that leaves the
            ' message empty opens the form without a warning.
            If sError <> "" Then
                MessageBox.Show(sError, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>画面ロード時初期処理</summary>
    ''' <param name="PO_ErrMsg"></param>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step succeeds, including the early exit when data loading fails.
        Dim iRet As Integer = -255
        Try
            ' エラーメッセージ初期化
            PO_ErrMsg = ""

            ' ｼｰﾄタブ非表示
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            ' ﾌｫｰｶｽ設定方法変更
            SpdComm.SetFocusIndicator(spd1)

            ' ﾃﾝｷｰ
            SpdComm.ChangeInputmap(spd1)


            ' スプレッドの初期設定
            With spd1_Main
                ' ｽﾌﾟﾚｯﾄﾞのｻｲｽﾞ変更不可
                .Columns(-1).Resizable = False      ' 列ヘッダ
                .RowHeader.Columns(-1).Resizable = False    ' 行ヘッダ

                ' 行の設定
                .Rows.Default.Height = 20           ' 行の高さを設定
                .Rows(-1).Resizable = False         ' 行高を変更不可
                .ColumnHeader.Rows(-1).Resizable = False    ' ヘッダーの行の高さを変更不可
                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None


                ' スプレッドをただの表にする
                .OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly

                ' データセットせん
                .AutoGenerateColumns = False

                ' 数値、日付はﾀｲﾌﾟ設定する
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                ' The columns are set by the enum (7), not generated from data, because
                ' AutoGenerateColumns is off.
                .ColumnCount = colIdx.ColCnt

                ' データソース初期化
                .DataSource = Nothing

                ' データ部を初期化
                .RowCount = 0

            End With  ' spd1_Main

            lblTokskCd.Text = g_SansyoInfo.SEQSK_CD
            lblTokskRm.Text = g_SansyoInfo.SEQSK_RM

            ' Loading rows is the last setup step; on a negative result PO_ErrMsg already holds
            ' the reason and is passed up unchanged.
            If SpdDataSetting(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' 正常終了
            iRet = 0


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name

        End Try

        Return iRet

    End Function

    Private Sub FRM_LU10_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            ' Reacts to Escape only while btnClose is enabled, and marks the key handled so no
            ' other control also processes it.
            Case Keys.Escape    ' ﾌｧﾝｸｼｮﾝｷｰなら
                ' 自分をClose
                If btnClose.Enabled Then
                    ' ESCキーがほかに流れないように
                    e.Handled = True
                    btnClose.Focus()
                    Me.Close()
                End If

        End Select
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#Region "データセッティング"
    ''' <summary>
    ''' Fills spd1_Main with one row per SEIQ_YMD, returning 0 on success, 15 when ExecuteAdapter
    ''' reports Inv, or -255 with PO_ErrMsg set. Sales and payments are summed per date, and each
    ''' row's closing balance becomes the next row's opening balance.
    ''' </summary>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim cErr As Com01Def.Com01Err   ' 共通ライブラリのエラー
        Dim sSQL As String              ' SQL文
        Dim dsTgt_KuriZan As DataSet = Nothing  ' 対象データセット(一覧)
        Dim KuriZan As DataRow      ' データセットの対象行(1行)
        ' Running balance, seeded from ST_SEZN_KIN and updated after each written row.
        Dim dblNijiZan As Decimal = 0       ' まだ使用されていない残金を2次通貨残で持つ
        Dim dblNykn As Decimal = 0       ' 入金額(入金+値増+値引)
        Dim dblKomiTekiUr As Decimal = 0       ' 細目売上額
        Dim dblKomiurizei As Decimal = 0       ' 細目売上消費税額
        Dim intRowCnt As Integer            ' 行数
        Const URIAGE_SEIQ_FL As Integer = 1 ' 売上請求フラグ　１：売上

    ' Sentinel meaning no date has been seen yet, so the first change of date writes no row.
    Dim sJoken As String = "*---Dummy---*"
    Dim iCntRows As Integer = 0

    Try

      ' エラー メッセージ 初期化
      PO_ErrMsg = ""
      spd1_Main.RowCount = 0

            dblNijiZan = g_SansyoInfo.ST_SEZN_KIN

            ' SQL文字列生成
            sSQL = ""
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " R12.SEIQ_YMD, "
            sSQL = sSQL & " R12.DEN_BNR_CD, "
            sSQL = sSQL & " SUM(R12.ZEIOFF) AS ZEIOFF,"
            sSQL = sSQL & " SUM(R12.ZEI) AS ZEI "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " R12_SEIQ AS R12 "
            sSQL = sSQL & "WHERE "
            With g_SansyoInfo
                ' Single quotes are doubled in each value placed in the SQL text so the string
                ' literal stays closed.
                sSQL = sSQL & " R12.SEQSK_CD = '" & Replace(.SEQSK_CD, "'", "''") & "' AND "
                ' The start date is excluded and the current close date is included, so the
                ' balance at ST_SEZN_YMD is the opening amount and is not counted twice.
                sSQL = sSQL & " R12.SEIQ_YMD > '" & Replace(Com06.Com06_DDto99(.ST_SEZN_YMD), "'", "''") & "' AND "
                sSQL = sSQL & " R12.SEIQ_YMD <= '" & Replace(Com06.Com06_DDto99(.KON_SIME_YMD), "'", "''") & "' AND "
                sSQL = sSQL & " R12.DEN_BNR_CD IN ('5', '6', '9') AND "
                sSQL = sSQL & " R12.KEIJO_FL = " & URIAGE_SEIQ_FL & " AND "
                sSQL = sSQL & " R12.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            End With
            sSQL = sSQL & "GROUP BY "
            ' Grouping by date and slip class gives at most one summed row per class per date;
            ' ORDER BY keeps each date's rows together, which the change-of-date check in the loop
            ' needs.
            sSQL = sSQL & " R12.SEIQ_YMD, R12.DEN_BNR_CD "
            sSQL = sSQL & "ORDER BY"
            sSQL = sSQL & " R12.SEIQ_YMD, R12.DEN_BNR_CD "

            dsTgt_KuriZan = New DataSet

            cErr = FK01.gcnnMain.ExecuteAdapter(sSQL, dsTgt_KuriZan, "")

            ' Inv ends the method without filling the grid; any other nonzero code sets the
            ' read-failure message.
            If cErr <> 0 Then
                If cErr = Com01Def.Com01Err.Inv Then
                    iRet = 15
                    Exit Try    ' とりあえず正常で終了
                Else
                    PO_ErrMsg = "得意先請求累計の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            For intRowCnt = 0 To dsTgt_KuriZan.Tables(0).Rows.Count - 1
                KuriZan = CType(dsTgt_KuriZan.Tables(0).Rows(intRowCnt), DataRow)

                ' A new date first writes the finished totals of the previous date, then resets
                ' the per-date sums.
                If CStr(KuriZan.Item("SEIQ_YMD")) <> sJoken Then

                    If sJoken <> "*---Dummy---*" Then
                        ' データを書き込む
                        spd1_Main.Rows.Add(iCntRows, 1)
                        iCntRows += 1

                        SpdComm.SetCellValue_String(spd1_Main, iCntRows - 1, CInt(colIdx.SIME_YMD), Com06.ToYMDFormat(Com06.Com06_99toDD(sJoken), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)
                        SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.ZEN_ZAN), dblNijiZan, False)
                        SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.NYU_KIN), dblNykn, False)
                        ' Carry-over is the opening balance minus payments; for example, an
                        ' opening balance of 1000 with payments of 300 gives 700.
                        SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.KURIKOSI), dblNijiZan - dblNykn, False)
                        SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.URI_KIN), dblKomiTekiUr, False)
                        SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.URI_ZEI), dblKomiurizei, False)

                        ' Closing balance adds sales including tax. With 1000 opening, 300 paid
                        ' and 550 sold, it is 1250, which becomes the next row's ZEN_ZAN.
                        dblNijiZan = dblNijiZan - dblNykn + dblKomiTekiUr
                        SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.KON_SEIQ), dblNijiZan, False)


                    End If
                    sJoken = CStr(KuriZan.Item("SEIQ_YMD"))

                    dblNykn = 0
                    dblKomiTekiUr = 0     ' 細目売上額
                    dblKomiurizei = 0     ' 細目消費税額
                End If

                ' Classes 5 and 9 count as sales, and 6 as payment. The query admits only these
                ' three, so Case Else adds nothing.
                Select Case CStr(KuriZan.Item("DEN_BNR_CD")).Trim
                    Case "5", "9"   ' 売上
                        ' Sales include tax; ZEI is also kept separately for the tax column.
                        dblKomiTekiUr = dblKomiTekiUr + CType(KuriZan.Item("ZEIOFF"), Decimal) + CType(KuriZan.Item("ZEI"), Decimal)
                        dblKomiurizei = dblKomiurizei + CType(KuriZan.Item("ZEI"), Decimal)
                    Case "6"   ' 入金
                        ' Payments are negated, so stored amounts of -300 show as a payment of
                        ' 300.
                        dblNykn = dblNykn + (CType(KuriZan.Item("ZEIOFF"), Decimal) + CType(KuriZan.Item("ZEI"), Decimal)) * -1      ' 入金額

                    Case Else

                End Select
            Next

            ' データを書き込む
            spd1_Main.Rows.Add(iCntRows, 1)
            iCntRows += 1

            SpdComm.SetCellValue_String(spd1_Main, iCntRows - 1, CInt(colIdx.SIME_YMD), Com06.ToYMDFormat(Com06.Com06_99toDD(sJoken), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)
            SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.ZEN_ZAN), dblNijiZan, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.NYU_KIN), dblNykn, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.KURIKOSI), dblNijiZan - dblNykn, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.URI_KIN), dblKomiTekiUr, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.URI_ZEI), dblKomiurizei, False)

            dblNijiZan = dblNijiZan - dblNykn + dblKomiTekiUr
            SpdComm.SetCellValue_Decimal(spd1_Main, iCntRows - 1, CInt(colIdx.KON_SEIQ), dblNijiZan, False)


            ' Re-sorts on the close-date column (0) with the ascending flag False, so later dates
            ' come first; the balances were already computed in date order.
            spd1_Main.SortRows(0, False, False)

      iRet = 0    ' 戻り地セット

    Catch ex As Exception
      ' エラーメッセージ
      Dim objStackTrace As New System.Diagnostics.StackTrace()
      Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
          & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
          & objStackFrame.GetMethod.Name

    Finally
      ' Errors while disposing the DataSet are swallowed so that cleanup cannot replace the result
      ' or message already set.
      Try
        If Not dsTgt_KuriZan Is Nothing Then
          dsTgt_KuriZan.Dispose()
          dsTgt_KuriZan = Nothing
        End If
            Catch ex As Exception

            End Try

        End Try

        Return iRet

    End Function

#End Region
#End Region
End Class
