' Starts an external print program (delivery slip or overseas sales document) for the current
' sales slip without waiting for it to finish. Sokuden_NoWait registers the program in the
' active-program table and starts the process, then starts bgwKick_NoWait. Its DoWork handler
' polls C14_ACTIVE_PG through ReadPgHandle until a row for that program appears, and
' RunWorkerCompleted reports any failure on the UI thread. m_BgKick_NoWait carries the target ID,
' name, path, command line and error text across these three steps. The file also sets up the
' immediate-print checkbox and the title menu, whose handler can replace the slip's billing code
' with the customer master's.
Imports System.ComponentModel
Imports System.Threading

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
  Inherits FRM_COM01_001

  ' 納品書 PG情報

  ' 海外文書（売上）PG情報

  ' 処理完了を待たないバックグラウンドPG起動
  Private Sub Sokuden_NoWait()

    ' Collects the message shown in Finally; it stays empty when there is nothing to report.
    Dim strErrMsg As String = ""

    Dim nRtn As Integer
    Dim strRunPgId As String = ""
    Dim strRunPgNm As String = ""

    ' The three flags steer cleanup in Finally: entry made, process started, and worker started
    ' without error.
    Dim blnIsEntry As Boolean = False
    Dim blnIsRunning As Boolean = False
    Dim blnNoErrNext As Boolean = False

    Try
      With m_BgKick_NoWait
        ' Resets the shared object before each launch, because DoWork and RunWorkerCompleted read
        ' the same fields later.
        .Initialize()

        .TaskType = bgKickType.Sokuden

        ' Any value other than GaiLstUri falls through to the delivery slip.
        Select Case m_nSokudenType
          Case enmSokudenType.GaiLstUri
            .TargetPgId = C_GAILST_URI_PGID        ' 海外文書(売上)
            .TargetPgNm = "海外文書(売上)"
            .TargetExeNm = C_GAILST_URI_EXENAME
          Case Else
            .TargetPgId = C_NHNLST_PGID            ' 納品書
            .TargetPgNm = "納品書"
            .TargetExeNm = C_NHNLST_EXENAME
        End Select

        Dim strPreKey As String = ""

        ' 前画面へ遷移
        FK01_FncToTopGamenEx(Me.Handle, strPreKey)
        ' The command line built next holds space-separated values: company code, operator,
        ' terminal code and name, this form's handle as an integer, the label 売上即伝 and
        ' m_UriNew.DATA_NO.
        Me.Show()

        ' 起動PGの実行パス作成
        Com05_PathBuild(gstrExeDirNm, m_BgKick_NoWait.TargetExeNm, .ExeFullPath)

        ' 起動PG の起動コマンドライン文字列作成
        .ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & _
                        gstrTanmatu & " " & gstrTanmatuName & " " & _
                        CInt(Me.Handle) & " " & "売上即伝" & " " & _
                        m_UriNew.DATA_NO

        ' 印刷対象PGが起動中の場合
        With m_BgKick_NoWait
          ' A nonzero result exits before any table entry is made, so Finally only shows strErrMsg
          ' and clears nothing.
          nRtn = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strErrMsg)
        End With

        If nRtn <> 0 Then
          Exit Try
        End If

        ' 起動PGテーブルへのエントリー
        nRtn = FK01_FncEntry_PGID(m_BgKick_NoWait.TargetPgId, strRunPgId, strRunPgNm, strErrMsg, False)

        ' A positive result means strRunPgNm already blocks the launch on some terminal. A
        ' negative result keeps the message from FK01_FncEntry_PGID. Both cases get the advice to
        ' run the program later from the menu.
        If nRtn <> 0 Then
          If nRtn > 0 Then
            strErrMsg = "他端末もしくは自端末で 『" & strRunPgNm & "』 が起動されているため、" & vbCrLf & _
                                 "この端末で 『" & m_BgKick_NoWait.TargetPgNm & "』 を起動することはできません。"
          End If
          strErrMsg = strErrMsg & vbCrLf & vbCrLf & "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait.TargetPgNm & "]で処理して下さい。"
          Exit Try
        End If

        ' From here on, any failure must remove the entry again; Finally does this while
        ' blnIsRunning is still False.
        blnIsEntry = True

        ' 印刷対象PGの起動
        If Process.Start(m_BgKick_NoWait.ExeFullPath, m_BgKick_NoWait.ExeCmdLine) Is Nothing = True Then
          ' Process.Start returns Nothing when no new process was started, and that is treated as
          ' a launch failure.
          strErrMsg = "『" & m_BgKick_NoWait.TargetPgNm & "』の起動に失敗しました。"
          Exit Try
        End If

        ' 印刷対象PG起動済みフラグをON
        blnIsRunning = True

        ' The operation log records the program name and the sales number on screen.
        FK01_WriteOpeLog("発行", .TargetPgNm & ", " & "売上No: " & txtDenNo.Text)

        ' バックグラウンド処理開始
        bgwKick_NoWait.RunWorkerAsync()
        ' 起動中処理監視スレッド開始正常終了
        blnNoErrNext = True
      End With

    Catch ex As Exception
      ' GetFrame(0) of a new StackTrace is the current method, so the message ends with its class
      ' and method names; every catch block in this file uses this pattern.
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    Finally
      ' Once the worker has started, errors are reported by RunWorkerCompleted instead, and the
      ' table entry is left in place.
      If blnNoErrNext = False Then
        If strErrMsg <> "" Then
          MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' もし起動PGテーブルにエントリー済の場合
        If blnIsEntry = True Then
          ' 印刷対象PGが起動済みでない場合
          If blnIsRunning = False Then
            ' 起動PGテーブルからのエントリー削除
            nRtn = FK01_FncClear_PGID(m_BgKick_NoWait.TargetPgId, strErrMsg)
            ' A failure to clear the entry is shown as a second message after the first.
            If nRtn <> 0 Then
              MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
          End If
        End If
      End If
    End Try
  End Sub

  ' バックグラウンド処理
  Private Sub bgwKick_NoWait_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
    ' Counts polls that found no row; with a 100 ms sleep, 500 retries give roughly 50 seconds
    ' plus query time.
    Dim intIdx As Integer = 0
    Dim nRtn As Integer
    Try
      ' Starts as -255 so that any early exit, either Case Else or an exception, reaches
      ' RunWorkerCompleted as a failure.
      e.Result = -255

      m_BgKick_NoWait.ErrMsg = ""
      Do
        Sleep(100)

        ' Runs on the worker thread and writes ErrMsg into the shared object, which the completed
        ' handler reads after the worker ends.
        nRtn = ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)

        Select Case nRtn
          ' 起動PGに対象PGが存在する場合
          Case 0
            Exit Do

            ' 起動PGに対象PGが存在しない場合
          Case 15
            ' A result of 15 means no row with a nonzero HWND yet, so polling continues.
            intIdx += 1
            ' After 501 misses the loop ends and Result becomes 0, so running out of retries is
            ' not reported as an error.
            If intIdx > 500 Then
              Exit Do
            End If
            ' その他エラー
          Case Else
            ' Leaves Result at -255 while ErrMsg holds the text from ReadPgHandle.
            Exit Sub
        End Select
      Loop

      e.Result = 0
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      m_BgKick_NoWait.ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    End Try
  End Sub

  ' ステータス変更時
  Private Sub bgwKick_NoWait_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

  End Sub

  ' バックグラウンド処理完了時
  Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

    Dim strErrMsg As String = ""
    Try

      ' A result of 0 shows nothing; any other value shows the worker's message, or a generic one
      ' if that message is empty.
      Select Case CInt(e.Result)
        '正常終了
        Case 0
        Case Else

          If m_BgKick_NoWait.ErrMsg <> "" Then
            strErrMsg = m_BgKick_NoWait.ErrMsg
          Else
            strErrMsg = "バックグラウンド処理でエラーが発生しました。"
          End If

      End Select

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    Finally
      ' Sokuden_NoWait sets TaskType to Sokuden, so for this launch the form's Enabled state is
      ' not touched here.
      If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
        Me.Enabled = True
      End If

      If strErrMsg <> "" Then
        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        strErrMsg = ""
      End If
    End Try

  End Sub

  ' 起動PGテーブル読込み
  Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

    ' Returns 0 when a row is found, 15 when none is found, and -255 on any other error, with
    ' PO_ErrMsg set.
    ReadPgHandle = -255

    Dim nRet As Com01Def.Com01Err
    Dim strSQL As String
    Dim ds As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      ' A blank program ID is rejected before any query runs.
      PI_PgId = Trim(PI_PgId)
      If PI_PgId = "" Then
        PO_ErrMsg = "プログラムIDが指定されていません。"
        Return ReadPgHandle
      End If

      strSQL = ""
      strSQL = strSQL & "SELECT HWND "
      strSQL = strSQL & "FROM C14_ACTIVE_PG "
      strSQL = strSQL & "WHERE "
      strSQL = strSQL & " HWND <> 0 AND "
      ' Single quotes are doubled to keep each value inside its SQL literal, e.g. O'K becomes
      ' 'O''K'.
      strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
      strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
      strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

      ds = New DataSet
      ' Only the status code matters here; the returned rows are never read.
      nRet = gcnnMain.ExecuteAdapter(strSQL, ds, "")

      If nRet <> 0 Then
        ' The Inv status is taken as "no matching row" and returned as 15 with an empty message,
        ' so DoWork keeps polling.
        If nRet = Com01Def.Com01Err.Inv Then
          ' PG起動中なし
          Return 15
        End If
        PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
        Return ReadPgHandle
      End If

      Return 0

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    Finally

      ' Disposal has its own Try so that a failure there cannot replace the result.
      Try
        If (ds Is Nothing = False) Then
          ds.Dispose()
          ds = Nothing
        End If
      Catch ex As Exception

      End Try

    End Try

    ' Reached only after an exception, so it returns -255 with the exception text.
    Return ReadPgHandle

  End Function

  ' 即伝チェックボックス設定
  Private Sub SetSokudenCheck(ByVal PI_Mode As MyMode)
    Dim strErrMsg As String = ""

    Try

      ' The checkbox starts hidden, disabled and unchecked, so any mode or permission that does
      ' not match leaves it off.
      With chkSokuden_NhnLst
        .Enabled = False
        .Visible = False
        .Checked = False
      End With

      ' It is offered only in the Add_2 and Edit_2 modes, and only with edit permission.
      If PI_Mode = MyMode.Add_2 OrElse PI_Mode = MyMode.Edit_2 Then

        If m_GamenKyoka.EditValue = True Then

          With chkSokuden_NhnLst

            ' Overseas (Soto) customers get the overseas document; others get the delivery slip
            ' only when NHN_PRN_FL is nonzero. Each option also needs its own permission.
            If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then

              ' 海外文書（売上）を表示
              If FK01_Kengen_CanUse(m_nKyokaKbn_GaiLstUri) = True Then
                .Text = "海外文書（売上）"
                .Enabled = True
                .Visible = True
                .Checked = False
              End If
            Else
              If m_Toksk.NHN_PRN_FL <> 0 Then

                ' 納品書を表示
                If FK01_Kengen_CanUse(m_nKyokaKbn_NhnLst) = True Then
                  .Text = "納品書"
                  .Enabled = True
                  .Checked = False
                  .Visible = True
                End If
              End If
            End If
          End With
        End If
      End If

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    Finally
      If strErrMsg <> "" Then
        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        strErrMsg = ""
      End If
    End Try
  End Sub

  ' 自画面メニュー設定
  Private Sub SetMyTitleMenu()
    Dim strErrMsg As String = ""

    Try

      ' The base menu items are added first, then the three top-level items below.
      FK01_SetTitleMenu(titleMenu)

      Dim menuPreDenpyo As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuPostDenpyo As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuSonota As ToolStripMenuItem = New ToolStripMenuItem

      Dim menuTaxProcFl As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuSaiken As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuSettei As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuFontSizeBig As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuFontSizeSmall As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuSpdWidthClear As ToolStripMenuItem = New ToolStripMenuItem
      Dim menuChangeSeqskCd As ToolStripMenuItem = New ToolStripMenuItem

      With menuPreDenpyo
        .Text = "前伝票(&J)"
      End With
      titleMenu.Items.Add(menuPreDenpyo)

      With menuPostDenpyo
        .Text = "後伝票(&K)"
      End With
      titleMenu.Items.Add(menuPostDenpyo)

      With menuSonota
        .Text = "その他(&O)"
      End With
      titleMenu.Items.Add(menuSonota)

      ' その他
      With menuTaxProcFl
        .Text = "税処理区分変更(&Z)"
      End With
      menuSonota.DropDownItems.Add(menuTaxProcFl)

      With menuSaiken
        .Text = "得意先債権情報を表示(&U)"
      End With
      menuSonota.DropDownItems.Add(menuSaiken)

      With menuSettei
        .Text = "伝票設定(&D)"
      End With
      menuSonota.DropDownItems.Add(menuSettei)

      With menuFontSizeBig
        .Text = "フォントサイズ大(&B)"
      End With
      menuSonota.DropDownItems.Add(menuFontSizeBig)

      With menuFontSizeSmall
        .Text = "フォントサイズ小(&S)"
      End With
      menuSonota.DropDownItems.Add(menuFontSizeSmall)

      With menuSpdWidthClear
        .Text = "明細列幅クリア(&W)"
      End With
      menuSonota.DropDownItems.Add(menuSpdWidthClear)

      With menuChangeSeqskCd
        .Text = "請求先コード確認・変更(&Q)"
      End With
      menuSonota.DropDownItems.Add(menuChangeSeqskCd)

      Dim tmi As ToolStripMenuItem
      ' Attaches the handler to every top-level ToolStripMenuItem, including any added by
      ' FK01_SetTitleMenu, and to each of its direct drop-down items. The その他 parent has no Tag
      ' and no matching caption, so clicking it does nothing.
      For i As Integer = 0 To titleMenu.Items.Count - 1
        If TypeOf (titleMenu.Items(i)) Is ToolStripMenuItem Then
          AddHandler DirectCast(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
          tmi = DirectCast(titleMenu.Items(i), ToolStripMenuItem)
          For ii As Integer = 0 To tmi.DropDownItems.Count - 1
            AddHandler tmi.DropDownItems(ii).Click, AddressOf TitleMenuItem_Click
          Next ii
        End If
      Next i

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    Finally
      If strErrMsg <> "" Then
        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        strErrMsg = ""
      End If
    End Try
  End Sub

  Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim strErrMsg As String = ""

    Try

      Dim clickedItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
      ' An item with a Tag opens that program. Items without a Tag are dispatched by their exact
      ' caption, accelerator included, so a caption changed in SetMyTitleMenu must also be changed
      ' in the Case below.
      If (clickedItem.Tag Is Nothing = False) Then
        Me.Cursor = Cursors.WaitCursor
        FK01_OpenPg(CStr(clickedItem.Tag))

        ' Keeps the wait cursor for one second after the open call.
        Thread.Sleep(1000)
        Me.Cursor = Cursors.Default

      Else
        Select Case clickedItem.Text
          Case "税処理区分変更(&Z)"          ' 税処理区分変更
            btnChangeTaxProcFl_Click(Nothing, Nothing)

          Case "得意先債権情報を表示(&U)"    ' 売掛残
            Me.Cursor = Cursors.WaitCursor
            GetSaikenInfo(True, Nothing)
            Thread.Sleep(1000)
            Me.Cursor = Cursors.Default

          Case "伝票設定(&D)"     ' 伝票設定
            ' Closes the cell editor and moves to the current row's first field before the
            ' settings dialog opens.
            HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Using fd11_011 As FRM_D11_011 = New FRM_D11_011()
              ' If the dialog is cancelled, nothing is applied.
              If fd11_011.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
              End If
            End Using
            ' Display settings are applied first. The header panel is shrunk only if it is visible
            ' and the mode is Add_2, Delete_2 or Edit_2. Function settings are applied last.
            ChangeFromSettei_Hyoji()
            If grpHd.Visible = True Then
              If m_Mode = MyMode.Add_2 _
                OrElse m_Mode = MyMode.Delete_2 _
                OrElse m_Mode = MyMode.Edit_2 Then
                ShrinkHeaderPanel(strErrMsg)
              End If
            End If
            ChangeFromSettei_Kinou()

          Case "フォントサイズ大(&B)"      ' フォントサイズ大
            ' Changes the font by one point from the form's current size.
            ChangeFromSettei_FontSize(Me.Font.Size + 1)

          Case "フォントサイズ小(&S)"      ' フォントサイズ小
            ChangeFromSettei_FontSize(Me.Font.Size - 1)

          Case "明細列幅クリア(&W)"
            SetspdWidthClear()

          Case "前伝票(&J)"
            ' 0 moves to the previous slip and 1 to the next.
            MoveDenpyo(0)

          Case "後伝票(&K)"
            MoveDenpyo(1)

          Case "請求先コード確認・変更(&Q)"
            ' The codes are compared after trimming; when they are equal, the user is only told
            ' the code.
            If m_UriOld.SEQSK_CD.Trim() = m_Toksk.SEQSK_CD.Trim() Then
              MessageBox.Show("この伝票の請求先コードは [ " & m_UriOld.SEQSK_CD.Trim() & " ] です。", "請求先コード確認・変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
              ' 売上の請求先が得意先マスタとは異なる場合
              If (m_GamenKyoka.EditValue = False) OrElse (m_GamenKyoka.DbKousin = False) Then
                ' Without edit or database-update permission, both codes are shown but nothing can
                ' change.
                MessageBox.Show("この伝票の請求先コードは [ " & m_UriOld.SEQSK_CD.Trim() & " ] です。" & vbCrLf &
                                "得意先マスタに設定されている請求先コードは [ " & m_Toksk.SEQSK_CD.Trim() & " ] です。", "請求先コード確認・変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
              Else
                If MessageBox.Show("この伝票の請求先コードは [ " & m_UriOld.SEQSK_CD.Trim() & " ] です。" & vbCrLf &
                                   "得意先マスタに設定されている請求先コード [ " & m_Toksk.SEQSK_CD.Trim() & " ] に変更しますか？", "請求先コード確認・変更", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                  ' ChangeSeqskCd returns only -255 or 0, so a negative value means failure, and
                  ' Finally shows strErrMsg.
                  If (ChangeSeqskCd(strErrMsg) < 0) Then
                    Exit Sub
                  End If

                  ' The change lives only in m_UriNew; the user must still press the update button
                  ' to store it.
                  MessageBox.Show("請求先コードを変更しました。" & "「更新」ボタンをクリックしてデータを登録してください。", "請求先コード確認・変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
              End If
            End If
        End Select
      End If
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
    Finally
      If strErrMsg <> "" Then
        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
    End Try
  End Sub

  Private Function ChangeSeqskCd(ByRef PO_ErrMsg As String) As Integer

    ' Preset to -255, so Exit Function returns failure.
    ChangeSeqskCd = -255

    Dim nRtn As Integer

    PO_ErrMsg = ""

    ' 請求先を取得
    nRtn = m_clsToksk.GetOneToksk(m_Toksk.SEQSK_CD.Trim(), PO_ErrMsg, MstDef.defFindSiyoKbn.All)
    ' 15 means the billing customer was not found; any other code keeps the message from
    ' GetOneToksk.
    If nRtn <> 0 Then
      If nRtn = 15 Then
        PO_ErrMsg = "システムエラーです。請求先のデータが削除されています。請求先コード[" & m_Toksk.SEQSK_CD.Trim() & "]"
      End If
      Exit Function
    End If

    m_UriNew.SEQSK_CD = m_Toksk.SEQSK_CD.Trim()

    m_Seqsk = m_clsToksk.myData
    ' The closing and collection settings below come from OyaData.
    m_Seqsk = m_clsToksk.OyaData

    ' Index 0 holds the ad hoc (TUDO) collection and indexes 1 to 3 hold the three closing days.
    ' In the KET arrays, 0 is the mid settlement and 1 the main settlement.
    With m_SimeYmdChkArgs
      .SIME_TYPE = m_Seqsk.SIME_TYPE

      .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)
      .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)

      ' Each closing day is padded to two digits, e.g. 5 becomes "05" and 31 stays "31".
      .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
      .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
      .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)

      .SIME_YMD(2) = CStr(m_Seqsk.SIME_YMD2).PadLeft(2, "0"c)
      .KAISYU_CD(2) = Trim(m_Seqsk.KAISYU_CD2)
      .KAISYU_NM(2) = Trim(m_Seqsk.KAISYU_NM2)

      .SIME_YMD(3) = CStr(m_Seqsk.SIME_YMD3).PadLeft(2, "0"c)
      .KAISYU_CD(3) = Trim(m_Seqsk.KAISYU_CD3)
      .KAISYU_NM(3) = Trim(m_Seqsk.KAISYU_NM3)

      .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)                  ' 中決済月度
      .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)    ' 中決済コード
      .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)    ' 中決済名

      .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)                  ' 本決済月度
      .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)    ' 本決済コード
      .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)    ' 本決済名

    End With

    '更新ボタンの表示切替
    SyoriBtnChg(SyoriBtnIdxCom.F5, ((m_GamenKyoka.DbKousin = True) * -1))

    ' F5 was just set from (DbKousin = True) * -1. In VB True converts to -1, so the argument is 1
    ' when updates are allowed and 0 otherwise.
    Return 0

  End Function

End Class
