' Lets the ledger grid on this form open the sales-input or receipt-input program for the slip
' behind a double-clicked row, and appends the two-row pairs that make up each grid entry. Each
' entry uses an even row and the odd row under it, and column 15 of the pair holds the slip kind
' on the top row and the slip serial on the bottom row. On double-click the handler checks
' permission and runs the target program ID through FK01_FncCheckHyojiPG and FK01_FncEntry_PGID.
' It then starts the executable with a space-separated argument string and polls ReadPgHandle
' until C14_ACTIVE_PG lists a window handle for it.
Imports VBReport.Nittei
Imports FarPoint.Win.Spread
Imports VBReport
Imports System.Reflection

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Style names that AddSpdRow assigns to the cells of each new row pair.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"

    ''' <summary>
    ''' Program IDs passed to the FK01 helpers and to ReadPgHandle, which matches them against PG_ID
    ''' in C14_ACTIVE_PG.
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D11" '売上入力
    Private Const C_NYKINP_PGID As String = "D71" '入金入力

    ''' <summary>
    ''' Used both as the grid column holding slip kind and serial, and as the status value 15 that
    ''' the FK01 check and ReadPgHandle results are compared with.
    ''' </summary>
    Private Const C_DSN_COLS_KESIARI As Integer = 15

    '********************************************************************************
    '　機能:spdMain上のセルをダブルクリックした時に行う処理
    '　引数:sender   　 - (in)Object型
    '      :e - (in)CellClickEventArgs型
    '　戻値:なし
    '********************************************************************************
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim nRet As Integer
        Dim lStyleHandle As IntPtr
        Dim strErrMsg As String = "" '汎用エラーメッセージ

        Try
            Dim strParam As String '引数

            Dim nRowUriDefault As Integer
            Dim nRowFlgRenc As Integer
            ' Maps either row of a pair to its top and bottom rows, e.g. clicking row 7 gives top
            ' row 6 and bottom row 7, and clicking row 6 gives the same pair.
            If e.Row Mod 2 <> 0 Then
                nRowUriDefault = e.Row - 1
                nRowFlgRenc = e.Row
            Else
                nRowUriDefault = e.Row
                nRowFlgRenc = e.Row + 1
            End If

            ' Kind "5" needs edit or view rights for sales input, kind "6" needs them for receipt
            ' input, and any other kind does nothing; each Exit Sub here still runs the Finally
            ' block.
            If spdMain.ActiveSheet.Cells(nRowUriDefault, C_DSN_COLS_KESIARI).Text = "5" Then
                If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                    Exit Sub
                End If
            ElseIf spdMain.ActiveSheet.Cells(nRowUriDefault, C_DSN_COLS_KESIARI).Text = "6" Then
                If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_NykInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_NykInp)) Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            Dim strRencNo As String = spdMain.ActiveSheet.Cells(nRowFlgRenc, C_DSN_COLS_KESIARI).Text
            ' A pair with no serial, or serial "0", has no slip to open.
            If strRencNo = "" Or strRencNo = "0" Then
                Exit Sub
            End If

            ' The form stays disabled with a wait cursor until the Finally block restores it,
            ' which also covers the polling loop below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '共通部（画面キー情報）
            strParam = gstrKaiCd + " " + gstrInpMan + " " + gstrTanmatu + " " + gstrTanmatuName + " " + "0" + " " + "即時修正" + " "

            '部分(呼び出したい機能に合わせてここを追加する）

            strParam = strParam + strRencNo '伝票連番

            ' The sales and receipt branches differ only in program ID, executable path and
            ' message text, so a change to one usually belongs in the other too.
            If spdMain.ActiveSheet.Cells(nRowUriDefault, C_DSN_COLS_KESIARI).Text = "5" Then '売上
                    '【指定PG画面の表示状態チェック】
                    nRet = FK01_FncCheckHyojiPG(C_URIINP_PGID, lStyleHandle, strErrMsg)
                    ' A negative result ends quietly here; the Finally block shows whatever text
                    ' strErrMsg holds by then.
                    If nRet < 0 Then 'エラー
                        Exit Sub
                    ElseIf nRet = C_DSN_COLS_KESIARI Then '最小化中
                        MessageBox.Show("売上入力画面は表示中です。先に閉じてください", "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    '【指定PG画面の起動処理】
                    Dim strSend As String = ""
                    Dim strReceive As String = "" 'FK01_FncEntry_PGID呼び出し時のパラメータ　戻り値
                    Dim bProcessErr As Boolean = False
                    nRet = FK01_FncEntry_PGID(C_URIINP_PGID, strSend, strReceive, strErrMsg, bProcessErr)

                    ' Only a positive result gets the message naming the program busy on another
                    ' terminal; for a negative result strErrMsg is shown as it stands.
                    If nRet <> 0 Then 'エラー
                        If nRet > 0 Then
                            strErrMsg = "他の端末で 『" + strReceive + "』 が起動されているため、" + vbCrLf _
                                + "この端末で 『売上入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    ' The argument string is company code, input person, terminal, terminal name,
                    ' "0", "即時修正" and the slip serial, separated by single spaces.
                    If System.Diagnostics.Process.Start(m_exePath_UriInp, strParam) Is Nothing Then 'パラメータつけて起動
                        strErrMsg = "プログラムの起動に失敗しました。" + vbCrLf + strErrMsg
                        Exit Sub
                    End If

                    '【指定PG画面のウィンドウハンドル読込】
                    Dim nCntRetry As Integer = 0
                    ' Polls every 100 ms: 0 ends the wait, 15 counts one retry, and anything else
                    ' quits. The loop gives up after the 51st retry, so about five seconds of
                    ' sleeping, without raising an error.
                    Do
                        Call Threading.Thread.Sleep(100)
                        nRet = ReadPgHandle(C_URIINP_PGID, strErrMsg)
                        If nRet = 0 Then '正常終了
                            Exit Do
                        ElseIf nRet = C_DSN_COLS_KESIARI Then
                            'リトライ継続
                            nCntRetry = nCntRetry + 1
                            If nCntRetry > 50 Then
                                Exit Do
                            End If
                        Else 'エラー
                            ' ReadPgHandle has already shown and cleared its own message, so the
                            ' Finally block here does not repeat it.
                            Exit Sub
                        End If
                    Loop
            Else '入金
                '【指定PG画面の表示状態チェック】
                nRet = FK01_FncCheckHyojiPG(C_NYKINP_PGID, lStyleHandle, strErrMsg)
                If nRet < 0 Then 'エラー
                    Exit Sub
                ElseIf nRet = C_DSN_COLS_KESIARI Then '最小化中
                    MessageBox.Show("入金入力画面は表示中です。先に閉じてください", "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                '【指定PG画面の起動処理】
                Dim strSend As String = ""
                Dim strReceive As String = "" 'FK01_FncEntry_PGID呼び出し時のパラメータ　戻り値
                Dim bProcessErr As Boolean = False
                nRet = FK01_FncEntry_PGID(C_NYKINP_PGID, strSend, strReceive, strErrMsg, bProcessErr)

                If nRet <> 0 Then 'エラー
                    If nRet > 0 Then
                        strErrMsg = "他の端末で 『" + strReceive + "』 が起動されているため、" + vbCrLf _
                            + "この端末で 『入金入力』 を起動することはできません。"
                    End If
                    Exit Sub
                End If

                If System.Diagnostics.Process.Start(m_exePath_NykInp, strParam) Is Nothing Then 'パラメータつけて起動
                        strErrMsg = "プログラムの起動に失敗しました。" + vbCrLf + strErrMsg
                        Exit Sub
                    End If

                    '【指定PG画面のウィンドウハンドル読込】
                    Dim nCntRetry As Integer = 0
                    Do
                        Call Threading.Thread.Sleep(100)
                        nRet = ReadPgHandle(C_NYKINP_PGID, strErrMsg)
                        If nRet = 0 Then '正常終了
                            Exit Do
                        ElseIf nRet = C_DSN_COLS_KESIARI Then
                            'リトライ継続
                            nCntRetry = nCntRetry + 1
                            If nCntRetry > 50 Then
                                Exit Do
                            End If
                        Else 'エラー
                            Exit Sub
                        End If
                    Loop
                End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message gets the exception text
            ' plus this class and method name.
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + oSt.GetMethod().ReflectedType.ToString() + vbCrLf + oSt.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            '処理エラー時
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the query succeeds, 15 when ExecuteAdapter reports Com01Err.Inv, and -255 for
    ''' an empty ID, a failed query or an exception. It reports its own errors and clears PO_ErrMsg,
    ''' so callers get an empty message back.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255
        Dim oDs As DataSet = Nothing 'データセット
        Dim cError As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            Dim strSql As String '発行SQL
            ' Trimming first means an ID of only spaces counts as missing.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSql = ""
            strSql += "SELECT HWND FROM C14_ACTIVE_PG "
            strSql += " WHERE"
            strSql += "   HWND <> 0 AND "
            ' Single quotes are doubled in the ID, terminal and company code, so the values stay
            ' inside their string literals in this concatenated SQL.
            strSql += "   PG_ID = '" + Replace(PI_PgId, "'", "''") + "' AND "
            strSql += "   TANID = '" + Replace(gstrTanmatu, "'", "''") + "' AND "
            strSql += "   KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "

            oDs = New DataSet()
            cError = gcnnMain.ExecuteAdapter(strSql, oDs, "")
            ' Negative results are read failures; Inv is passed up as 15, which the caller's
            ' polling loop treats as a reason to retry.
            If cError < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf cError = Com01Def.Com01Err.Inv Then
                nRet = C_DSN_COLS_KESIARI
                Exit Try
            End If
            nRet = 0

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + oSt.GetMethod().ReflectedType.ToString() + vbCrLf + oSt.GetMethod().Name
        Finally
            ' Showing the message here and then blanking the ByRef argument also blanks the
            ' caller's variable, so the text is shown only once.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try

        Return nRet
    End Function

    '********************************************************************************
    '　機能 : 表にデータ登録する行を作成する
    '　引数 : PO_ErrMsg    - (Out)汎用エラーメッセージ(処理に失敗した場合)
    '　戻値 : 0 正常終了       1以上 警告終了         -99999以下 異常終了
    '********************************************************************************
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255
        Dim nRowUriDefault As Integer '売上入力移行用表示行（前行を参照）

        Try
            PO_ErrMsg = ""

            '前行のの罫線と異なる行色を取得する
            'SPREAD上では2行で1セットになっているが下記の処理では行を2つ作成する
            With spdMain.ActiveSheet
                Dim nRow As Integer

                ' The new pair starts at the old row count, e.g. RowCount 4 gives rows 4 and 5,
                ' and nRow below is also 4.
                nRowUriDefault = .RowCount
                .RowCount = .RowCount + 2

                ' Both new rows get the plain text style first, and their notes are switched off,
                ' before the individual cells below override the style.
                .Cells(nRowUriDefault, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(nRowUriDefault, 0, .RowCount - 1, .ColumnCount - 1).NoteStyle = 0 'NoteStyleを解除

                nRow = .RowCount - 2
                .Cells(nRow, 1).StyleName = C_STYLENAME_TEXT_RIGHT '繰延べ
                .Cells(nRow, 4).StyleName = C_STYLENAME_TEXT_RIGHT '貸方・修正日付
                .Cells(nRow, 7).StyleName = C_STYLENAME_TEXT_RIGHT '貸方・集金

                .Cells(nRow + 1, 0).StyleName = C_STYLENAME_TEXT_RIGHT '借方・コード_種別
                .Cells(nRow, 8).StyleName = C_STYLENAME_TEXT_RIGHT '貸方・請求

                .Cells(nRow, 5).StyleName = C_STYLENAME_JUR '借方・伝票区分
                .Cells(nRow + 1, 5).StyleName = C_STYLENAME_SUR '借方・伝票区分

                .Cells(nRow + 1, 7).StyleName = C_STYLENAME_TANKA '借方・単価
                .Cells(nRow + 1, 8).StyleName = C_STYLENAME_CURRENCY '借方・金額
                .Cells(nRow + 1, 9).StyleName = C_STYLENAME_CURRENCY '借方・税額
                .Cells(nRow + 1, 10).StyleName = C_STYLENAME_CURRENCY '借方・修正金額
                .Cells(nRow + 1, 12).StyleName = C_STYLENAME_CURRENCY '貸方・金額

                .Cells(nRow, 11).StyleName = C_STYLENAME_CURRENCY '貸方・修正金額
                .Cells(nRow + 1, 11).StyleName = C_STYLENAME_CURRENCY '貸方・修正金額
                .Cells(nRow + 1, 14).StyleName = C_STYLENAME_TEXT_CENTER '貸方・仕訳

                ' The description cell on the lower row spans two columns; the upper row also
                ' spans two from the column given by C_DSN_COLS_KESINASI_ZANNASI.
                .Cells(nRow + 1, 2).ColumnSpan = 2 '摘要
                .Cells(nRow, C_DSN_COLS_KESINASI_ZANNASI).ColumnSpan = 2

                ' The first pair is white; after that each pair takes the opposite colour from
                ' column 1 of the row just above it, so pairs alternate between white and light
                ' blue.
                If nRowUriDefault = 0 Then
                    .Cells(nRowUriDefault, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.White
                ElseIf .Cells(nRowUriDefault - 1, 1).BackColor = gcolorLightBlue Then
                    .Cells(nRowUriDefault, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.White
                Else
                    .Cells(nRowUriDefault, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorLightBlue
                End If

                ' Borders are drawn over both new rows and all columns; a negative result leaves
                ' the return value at -255 even though the rows stay added.
                If SpdWriteKeisen(False, nRowUriDefault, 0, 2, .ColumnCount, True, False, False, False) < 0 Then
                    Exit Try
                End If
            End With

            nRet = 0

        Catch ex As Exception
            ' Only an exception fills PO_ErrMsg; a border failure returns -255 with an empty
            ' message.
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + oSt.GetMethod().ReflectedType.ToString() + vbCrLf + oSt.GetMethod().Name
        End Try

        Return nRet
    End Function
End Class
