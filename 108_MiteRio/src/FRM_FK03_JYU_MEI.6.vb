' Partial form class that finishes two background jobs and checks whether a display program is
' still running. When the search worker completes, m_ds is bound to the hierarchical spread, the
' saved header row is re-selected and, on a refresh-only reload, that row is expanded and the
' saved detail row restored. Any failure clears the grid instead. The launch worker polls the
' C14_ACTIVE_PG table through ReadPgHandle until it stops reporting 15 or the retries run out.
' m_sBgErrMsg carries error text from the worker threads to the completion handlers, which run on
' the UI thread, show that text and re-enable the form.
Partial Public Class FRM_FK03_JYU_MEI
    Inherits System.Windows.Forms.Form

#Region " 定数定義 "
    ' ==========================================
    '  定数定義
    ' ==========================================

#End Region

#Region " プライベート列挙体定義 "
    ' ==========================================
    '  プライベート列挙体定義
    ' ==========================================

    ' ■■■ スプレッド列定義 ■■■
    Private Enum fldIdBd
        ''' <summary>
        ''' Column indexes of the detail (child) sheet: LINE_NO through GAI_KIN take 0 to 14.
        ''' </summary>
        LINE_NO                         ' 行番号
        DENKU_RM                        ' 伝区
        SYUKKA_RM                       ' 出荷
        HIN_CD                          ' 品コード
        HIN_NM1                         ' 品名
        SOUKO_RM                        ' 倉庫略称
        TANKA_FL                        ' 解単価F
        IRI_SUR                         ' 入数
        CASE_SUR                        ' ケース
        SUR                             ' 数量
        JUR                             ' 重量
        TANKA                           ' 単価
        KIN                             ' 金額
        GAI_TANKA                       ' 外貨単価
        GAI_KIN                         ' 外貨金額

        Count_Dsp                       ' 表示項目数
        ' 以下は非表示項目
        KAISYA_CD = Count_Dsp           ' 会社コード
        JDATA_NO                        ' 受注番号
        JYU_NO                          ' 受注数
        JMEI_SEQ                        ' 明細SEQ

        Count_All                       ' 全項目数

    End Enum

    ''' <summary>
    ''' Header sheet columns: JDATA_NO 0 through INPMAN_RM 10, then Count_Dsp and hidden KAISYA_CD
    ''' both 11, Count_All 12.
    ''' </summary>
    Private Enum fldIdHd
        JDATA_NO
        JYU_NO
        DEN_YMD_Dsp
        KENMEI
        NOUKI_YMD_Dsp
        TOKSK_CD
        TOKSK_NM1
        NOUNYU_NM1
        TAN_RM
        TOKSK_TNO
        INPMAN_RM

        Count_Dsp                       ' 表示項目数

        ' 以下は非表示項目
        KAISYA_CD = Count_Dsp           ' 会社コード

        Count_All                       ' 全項目数
    End Enum
#End Region

#Region " プライベート変数定義 "
    ' ==========================================
    '   プライベート変数定義
    ' ==========================================

    ' データセットオブジェクト

    '基本SQL文


    ' 前回選択行

    ' 「確定」「抹消」処理後の再表示のみか？

    ' バックグラウンド処理のエラーメッセージ
#End Region

#Region " 共通関数呼び出し "
    Private Sub bgwKnsk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim sMsg As String = ""
        Dim bOutPutFlg As Boolean = False

        Try
            ' エラー/キャンセル
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sMsg = m_sBgErrMsg
                Else
                    sMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                ' Exit Sub still runs Finally, where bOutPutFlg is False, so the grid is cleared
                ' and sMsg is shown.
                Exit Sub
            End If

            ' スプレッドにデータバインド
            spd1_Main.DataSource = m_ds

            ' 選択セルの当てなおし
            If spd1_Main.RowCount > 0 Then
                With spd1_Main
                    ' 「確定」「抹消」処理後の再表示でない場合
                    If Not (m_RefreshOnly_On_Knsk) OrElse m_nHdSelectRow < 0 OrElse m_nHdSelectRow >= .RowCount Then
                        m_nHdSelectRow = 0 ' 先頭行
                    End If

                    ' 見た目上の左上セルの更新(縦スクロールはしない)
                    .SetActiveCell(m_nHdSelectRow, fldIdHd.JYU_NO)
                    ' Scrolls only as far as needed to bring the active cell into view.
                    spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    .SetActiveCell(m_nHdSelectRow, fldIdHd.JYU_NO)

                    ' 「確定」「抹消」処理後の再表示の場合
                    If m_RefreshOnly_On_Knsk Then
                        If m_nHdSelectRow >= 0 Then
                            ' Expands the header row so that its child sheet exists before
                            ' GetChildView is called. The second argument, fldIdBd.LINE_NO, has
                            ' the value 0.
                            spd1_Main.ExpandRow(m_nHdSelectRow, True)
                            m_shtActiveChild = spd1_Main.GetChildView(m_nHdSelectRow, fldIdBd.LINE_NO)
                            ' The saved detail row is clamped the same way as the header row,
                            ' against the child sheet's own row count.
                            If m_nBdSelectRow < 0 OrElse _
                               m_nBdSelectRow >= m_shtActiveChild.Rows.Count Then
                                m_nBdSelectRow = 0 ' 先頭行
                            End If
                            m_shtActiveChild.SetActiveCell(m_nBdSelectRow, 0)

                        End If
                    End If
                End With
            End If

            ' 確定ボタン
            btnSelect.Enabled = spd1_Main.RowCount > 0

            ' Only reached when every step above succeeded; Finally tests this flag to decide
            ' whether to clear the results.
            bOutPutFlg = True
        Catch ex As Exception
            Dim s As New System.Diagnostics.StackTrace
            ' Frame 0 is this method, so the message ends with the class and method name.
            Dim f As System.Diagnostics.StackFrame = s.GetFrame(0)
            sMsg = ex.Message & vbCrLf _
                  & vbCrLf _
                  & f.GetMethod().ReflectedType.ToString() & vbCrLf _
                  & f.GetMethod().Name

        Finally
            Try
                If bOutPutFlg = False Then
                    ' Clear the rows, the dataset and the base SQL so that no partial or stale
                    ' result stays on screen after a failure.
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sBaseSql = ""
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception
            End Try

            ' アクティブスプレッドの設定
            Me.Enabled = True
            Me.Show()
            Try
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                    ' When a child view was activated, it is made the active view so that keyboard
                    ' focus lands in the detail sheet rather than the header.
                    If m_shtActiveChild IsNot Nothing Then
                        Dim workbook As FarPoint.Win.Spread.SpreadView = spd1.GetRootWorkbook()
                        workbook.SetActiveWorkbook(workbook.GetSpreadView(m_shtActiveChild, 0, 0))
                    End If
                Else
                    ' 要素が無い場合は、パネルの次の要素にフォーカス(DGV描画不具合対応)
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
            End Try

            ' The message is shown last, after focus has been restored.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " 表示PG起動確認 "
    Private Sub bgwKick_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork
        ' 起動テーブル読込(表示PG起動確認)
        Try
            ' Starts as -255 so that every early Exit Sub reports failure to
            ' bgwKick_RunWorkerCompleted.
            e.Result = -255
            m_sBgErrMsg = ""
            Dim nRetryCt As Integer = 0

            ' Each pass sleeps 100 ms and then queries the table. A result of 0 ends the wait, and
            ' anything other than 0 or 15 aborts with the message left by ReadPgHandle.
            While True
                ' 「発注確認画面でヘッダー項目にカーソルを移動した後、戻ってきたときに明細にカーソルが戻らない問題を修正」対応 ins start 20130423
                Sleep(100)
                ' 「発注確認画面でヘッダー項目にカーソルを移動した後、戻ってきたときに明細にカーソルが戻らない問題を修正」対応 ins end   20130423
                Select Case ReadPgHandle(C_JYUDSP_PGID, m_sBgErrMsg)
                    Case 0
                        Exit While
                    Case 15
                        ' 表示中だった場合 → 50秒待機(100ms×500)
                        nRetryCt += 1
                        ' The check runs after incrementing, so the loop gives up after 501
                        ' results of 15 in a row. It still falls through to set the result to 0,
                        ' so the caller proceeds.
                        If nRetryCt > 500 Then
                            Exit While
                        End If
                    Case Else
                        ' エラーまたはキャンセルだった場合 → 処理を抜ける
                        Exit Sub
                End Select
            End While

            ' Reached either when ReadPgHandle returns 0 or when the retries run out.
            e.Result = 0
        Catch ex As Exception
            Dim s As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = s.GetFrame(0)
            ' m_sBgErrMsg is written here on the worker thread and read later in
            ' RunWorkerCompleted on the UI thread.
            m_sBgErrMsg = ex.Message & vbCrLf _
                        & vbCrLf _
                        & f.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & f.GetMethod().Name

        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    Private Sub bgwKick_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sMsg As String = ""
        Try
            ' エラー/キャンセル
            If CInt(e.Result) <> 0 Then
                If m_sBgErrMsg <> "" Then
                    sMsg = m_sBgErrMsg
                Else
                    sMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If
        Catch ex As Exception
            Dim s As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = s.GetFrame(0)
            sMsg = ex.Message & vbCrLf _
                  & vbCrLf _
                  & f.GetMethod().ReflectedType.ToString() & vbCrLf _
                  & f.GetMethod().Name

        Finally
            ' Re-enables the form in every case, before any message is shown.
            Me.Enabled = True
            If sMsg <> "" Then
                ' 後処理
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 as soon as FK01_FncCheckHyojiPG returns 0. On 15 it brings that window to the
    ''' front and asks the user: OK checks again and Cancel ends the loop with -255. Any other code,
    ''' or a negative result from FK01_FncToTopGamen, returns -255 at once.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim mhWindow As IntPtr
        ' Preset so that every Exit Function path and the Cancel path return -255.
        CheckHyojiPG = -255

        Try
            PO_ErrMsg = ""

            Do
                ' mhWindow is filled in by this call and then passed to FK01_FncToTopGamen.
                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, mhWindow, PO_ErrMsg)
                    Case 0
                        ' ｴﾗｰﾒｯｾｰｼﾞｾｯﾄなし→OK 
                        Return 0
                    Case 15
                        ' ｴﾗｰﾒｯｾｰｼﾞｾｯﾄあり→警告終了
                        If FK01.FK01_FncToTopGamen(mhWindow, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If
                    Case Else
                        ' ｴﾗｰﾒｯｾｰｼﾞｾｯﾄあり→エラー終了
                        Exit Function
                End Select
            Loop While MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Cancel

            ' 上記のループを抜けた時点で
            '   'PO_ErrMsg'に値をセット → キャンセルダイアログでの'キャンセル'押下
            '   'PO_ErrMsg'に値 未セット　→ 対象のPGが表示されていない 

        Catch ex As Exception
            Dim s As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = s.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                      & vbCrLf _
                      & f.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & f.GetMethod().Name
        End Try
    End Function

    '=========================================================================
    '　機能：　起動したPGのHANDLEを取得する
    '　引数：　I　PI_PgId               起動する子PGのPGID
    '          O　ByRef PO_ErrMsg       エラーメッセージ
    '　戻値:　 0:OK 15:警告 -255:Err
    '=========================================================================
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Preset to -255, so every Exit Function path without an explicit assignment reports an
        ' error.
        ReadPgHandle = -255
        Dim ds As DataSet = Nothing
        Dim Ret As Com01Def.Com01Err

        Dim sSql As String

        Try
            PO_ErrMsg = ""

            ' 起動PG、子PGのPGIDが指定されていない場合エラー終了
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            ' SQL文
            sSql = ""
            sSql += "SELECT HWND "
            sSql += "FROM C14_ACTIVE_PG "
            sSql += "WHERE "
            sSql += " HWND <> 0 AND "
            ' Single quotes in each value are doubled, because the values are concatenated into
            ' the SQL text.
            sSql += " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql += " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            sSql += " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' データセット作成
            ds = New DataSet

            ' The dataset is only a container for the call; the rows it reads are never examined.
            Ret = gcnnMain.ExecuteAdapter(sSql, ds, "")

            If Ret <> 0 Then
                ' A Com01Err.Inv result maps to 15, which bgwKick_DoWork treats as "still
                ' displayed" and retries. Any other non-zero result is an error with a message.
                If Ret = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim s As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = s.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                        & vbCrLf _
                        & f.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & f.GetMethod().Name

        Finally
            Try
                ' The dataset is disposed on every path, and any error while disposing is ignored
                ' so that it cannot replace the result.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

End Class
