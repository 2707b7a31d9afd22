' Loads WebReport linkage rows into the spdMaster grid, pushes the user's edits back, and sends
' notification mail for selected rows. When the list worker completes, its records in
' m_WRRenkeiData are written into the grid as code/label columns. F5 reads the rows whose change
' column is 1 and splits them into linked and non-linked lists. It passes the linked list to
' WRUserKousin, then rebuilds the shared m_tokskData and starts bgWorkerKousin, which writes that
' list to the customer master in a single transaction through KousinToksk and TokskWriteList. The
' form stays disabled from F5 until bgWorkerKousin_RunWorkerCompleted re-enables it and returns
' the screen to Init mode.
Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.ComponentModel
Imports FarPoint.Win.Spread

Partial Public Class FRM_F92_001
    Inherits FRM_COM01_001

    'テーブル
    'ひとまず 画面クラス内で定義


    '一覧表示ワーカータスク
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        ' strMSG collects any error text; the Finally block shows it once in a warning box, after
        ' the form has been re-enabled.
        Dim strMSG As String = ""

        Try

            Dim lngCnt As Integer

            ' A negative count marks a failed load: the screen goes to the init-error mode and
            ' hands control to FK01_FncToTopGamenEx, and the grid is not filled.
            lngCnt = CInt(e.Result)
            If lngCnt < 0 Then
                SubChangeMode(MyMode.InitErr)
                Call FK01_FncToTopGamenEx(Me.Handle, strMSG)
                Exit Try
            End If

            Dim sv As SheetView = spdMaster.ActiveSheet
            ' The linked listing uses extended selection, so F10 can act on several selected
            ' ranges through GetSelections; other listings use normal operation.
            If radRenkeiKbn_Sumi.Checked Then
                sv.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            Else
                sv.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            End If

            ' The row count equals the record count, so grid row i always corresponds to
            ' m_WRRenkeiData(i).
            sv.RowCount = m_WRRenkeiData.Count

            ' The format puts thousands separators and a unit suffix on the count, for example
            ' 1234 becomes "1,234 件".
            lblDataCnt.Text = m_WRRenkeiData.Count.ToString("#,##0 件")

            If sv.RowCount <> 0 Then

                ' Every row gets the text style from column 1 through the last column before
                ' values are written; column 0 keeps its own style.
                sv.Cells(0, 1, sv.RowCount - 1, sv.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                ' m_BtoBCheckList is emptied on every reload, and nothing in this file refills it.
                m_BtoBCheckList.Clear()

                For i As Integer = 0 To m_WRRenkeiData.Count - 1

                    ' Column 1 holds the numeric linkage code and column 2 its label; F5 converts
                    ' column 1 back with CType, so this code column drives the update path. An
                    ' unknown code leaves column 1 untouched and blanks the label.
                    If m_WRRenkeiData(i).RenkeiKbn = genmWRRenkeiKbn.Mi Then
                        sv.Cells(i, 1).Text = genmWRRenkeiKbn.Mi
                        sv.Cells(i, 2).Text = "未連携"
                    ElseIf m_WRRenkeiData(i).RenkeiKbn = genmWRRenkeiKbn.Sumi Then
                        sv.Cells(i, 1).Text = genmWRRenkeiKbn.Sumi
                        sv.Cells(i, 2).Text = "連携"
                    ElseIf m_WRRenkeiData(i).RenkeiKbn = genmWRRenkeiKbn.Nasi Then
                        sv.Cells(i, 1).Text = genmWRRenkeiKbn.Nasi
                        sv.Cells(i, 2).Text = "連携なし"
                    Else
                        sv.Cells(i, 2).Text = ""
                    End If

                    ' The code and name columns 3–7 are trimmed; the dates, mail, remark and user
                    ' name are copied as they stand.
                    sv.Cells(i, 3).Text = Trim(m_WRRenkeiData(i).TOKSK_CD)
                    sv.Cells(i, 4).Text = Trim(m_WRRenkeiData(i).TOKSK_NM12)
                    sv.Cells(i, 5).Text = Trim(m_WRRenkeiData(i).TOKSK_NM1)
                    sv.Cells(i, 6).Text = Trim(m_WRRenkeiData(i).TOKSK_NM2)
                    sv.Cells(i, 7).Text = Trim(m_WRRenkeiData(i).KEISYO_NM)
                    sv.Cells(i, 8).Text = m_WRRenkeiData(i).TRK_YMD

                    ' A blank user name blanks both usage columns; otherwise the code and label
                    ' come from TOKSK_SIYOKBN. Any other value leaves columns 9 and 10 as they
                    ' were.
                    If m_WRRenkeiData(i).UserName = "" Then
                        sv.Cells(i, 9).Text = ""
                        sv.Cells(i, 10).Text = ""
                    ElseIf m_WRRenkeiData(i).TOKSK_SIYOKBN = genmWRRiyoKbn.Teisi Then
                        sv.Cells(i, 9).Text = genmWRRiyoKbn.Teisi
                        sv.Cells(i, 10).Text = "停止中"
                    ElseIf m_WRRenkeiData(i).TOKSK_SIYOKBN = genmWRRiyoKbn.Riyou Then
                        sv.Cells(i, 9).Text = genmWRRiyoKbn.Riyou
                        sv.Cells(i, 10).Text = "利用中"
                    End If

                    ' Column 11 (mail) and column 13 (user name) are the two cells F10 checks when
                    ' counting rows to send.
                    sv.Cells(i, 11).Text = m_WRRenkeiData(i).UserMail
                    sv.Cells(i, 12).Text = m_WRRenkeiData(i).TOKSK_RM
                    sv.Cells(i, 13).Text = m_WRRenkeiData(i).UserName

                    sv.Cells(i, 14).Text = m_WRRenkeiData(i).WR_TRK_YMD

                    ' A negative return from SetSpdCellLock stops the fill; Finally reports
                    ' strMSG, and the mode is not switched to ItiranInit.
                    If Me.SetSpdCellLock(i, i, strMSG) < 0 Then
                        Exit Try
                    End If

                Next

            End If

            sv = Nothing

            'フォーカス制御
            spdMaster.ActiveSheet.SetActiveCell(0, 3)
            ' This first call scrolls so that row 0 and column 3 sit at the top left; the second
            ' pair then moves the active cell to column 2 with only the minimal scroll.
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'コンボボックス入力可能状態
            ShowEditor(0, 2)
            ' ShowEditor and ShowSetumei open the editor and the description for row 0, column 2,
            ' which matches the active cell set above.
            ShowSetumei(0, 2)

            'ModeをItiranInitに変更
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            ' The error text joins the exception message with the type and name of the method in
            ' frame 0 of a new StackTrace.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Finally runs on every path, including Exit Try, so the form, cursor and progress
            ' animation are restored after both success and failure.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Ani_ProgressRev1.EndDsp()

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F5 collects edited rows, registers users for linked rows, then queues the customer master
    ''' update on bgWorkerKousin.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strMSG As String = ""
        ' While blnUpdSt is False, Finally re-enables the form; once the worker has started,
        ' re-enabling is left to bgWorkerKousin_RunWorkerCompleted.
        Dim blnUpdSt As Boolean = False

        Dim m_UserAccountDataJoukyou As New List(Of gtypWRRenkei)
        Dim m_UserAccountDataOnlyMail As New List(Of gtypWRRenkei)

        ' A single rktyp is reused for every row and reset by Initialize at the start of each
        ' iteration.
        Dim rktyp As New gtypWRRenkei

        Try

            ' HideEditor is called before any cell value is read.
            HideEditor(True)

            'Setumei クリア
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call Ani_ProgressRev1.StartDsp()

            Dim sv As SheetView = spdMaster.ActiveSheet


            For i As Integer = 0 To sv.RowCount - 1

                rktyp.Initialize()

                ' Only rows whose change column holds 1 are set to Upd; other rows keep whatever
                ' KousinSiji Initialize gives them and are passed over when that is Skip.
                If CInt(sv.Cells(i, m_chgCol).Value) = 1 Then
                    rktyp.KousinSiji = defKousin.Upd
                End If

                If rktyp.KousinSiji = defKousin.Skip Then

                    '手の施しようがない

                Else

                    ' CType needs column 1 to hold a numeric code, which the grid fill writes
                    ' there.
                    rktyp.RenkeiKbn = CType(sv.Cells(i, 1).Text, genmWRRenkeiKbn)

                    If rktyp.RenkeiKbn = genmWRRenkeiKbn.Sumi Then

                        'メール送信必須チェック
                        If chkMail.Checked = True AndAlso sv.Cells(i, 11).Text.Trim = "" Then
                            ' With mail on, a linked row with a blank address stops the whole F5
                            ' before anything is written; the row number is 1-based, so index 4 is
                            ' reported as row 5. Exit Sub still runs Finally.
                            strMSG = CStr(i + 1) & "行目にメールアドレスの指定がありません。更新を中止します。"
                            Exit Sub
                        End If

                        rktyp.TOKSK_CD = sv.Cells(i, 3).Text
                        rktyp.TOKSK_NM12 = sv.Cells(i, 4).Text
                        rktyp.TOKSK_NM1 = sv.Cells(i, 5).Text
                        rktyp.TOKSK_NM2 = sv.Cells(i, 6).Text
                        rktyp.KEISYO_NM = sv.Cells(i, 7).Text
                        rktyp.TRK_YMD = sv.Cells(i, 8).Text

                        rktyp.UserMail = sv.Cells(i, 11).Text
                        rktyp.TOKSK_RM = sv.Cells(i, 12).Text

                        ' Skip rows are filtered out by the outer If, so only the Upd case logs
                        ' here, recording the customer code.
                        Select Case rktyp.KousinSiji
                            Case defKousin.Skip
                            Case defKousin.Upd
                                FK01_WriteOpeLog("登録", "更新, 得意先コード:" & rktyp.TOKSK_CD)
                        End Select

                        ' Linked rows go to m_UserAccountDataJoukyou, the list handed to
                        ' WRUserKousin.
                        m_UserAccountDataJoukyou.Add(rktyp)

                    Else

                        rktyp.TOKSK_CD = sv.Cells(i, 3).Text
                        rktyp.TOKSK_NM12 = sv.Cells(i, 4).Text
                        rktyp.TOKSK_NM1 = sv.Cells(i, 5).Text
                        rktyp.TOKSK_NM2 = sv.Cells(i, 6).Text
                        rktyp.KEISYO_NM = sv.Cells(i, 7).Text
                        rktyp.TRK_YMD = sv.Cells(i, 8).Text

                        ' Non-linked rows carry no mail or remark. UserName becomes "9" for the
                        ' "no linkage" code and blank otherwise, and that value later becomes
                        ' WR_USER_NAME in the master.
                        rktyp.UserMail = ""
                        rktyp.TOKSK_RM = ""

                        If rktyp.RenkeiKbn = genmWRRenkeiKbn.Nasi Then
                            rktyp.UserName = "9"
                        Else
                            rktyp.UserName = ""
                        End If

                        Select Case rktyp.KousinSiji
                            Case defKousin.Skip
                            Case defKousin.Upd
                                FK01_WriteOpeLog("登録", "更新, 得意先コード:" & rktyp.TOKSK_CD)
                        End Select

                        ' Every non-linked row lands in this list, and each of them is copied to
                        ' m_tokskData below.
                        m_UserAccountDataOnlyMail.Add(rktyp)

                    End If

                End If
            Next

            sv = Nothing

            ' The prompt appears only when mail is on and there are more than 10 linked rows; 11
            ' rows prompt, 10 do not. No is the default button, and answering No exits before
            ' anything is written.
            If m_UserAccountDataJoukyou.Count <> 0 Then

                '安全のため
                If chkMail.Checked = True And m_UserAccountDataJoukyou.Count > 10 Then
                    'メールを送信しますか？
                    If chkMailBccAri.Checked = False Then
                        If MessageBox.Show("メール送信予定件数が " & m_UserAccountDataJoukyou.Count & "件 となりますが、このまま更新してよろしいですか？", "WebReportアカウント追加", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Sub
                        End If
                    Else
                        ' With BCC on, the prompt also warns that the BCC address will receive the
                        ' same number of mails.
                        If MessageBox.Show("メール送信予定件数が " & m_UserAccountDataJoukyou.Count & "件 となりますが、このまま更新してよろしいですか？" & vbCrLf &
                            "（「はい」で続行するとBCCのアドレスに " & m_UserAccountDataJoukyou.Count & "件 のメールが送信されますのでご注意ください）", "WebReportアカウント追加", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If

                'ユーザーを登録する必要のある得意先
                If WRUserKousin(m_UserAccountDataJoukyou, strMSG) < 0 Then
                    Exit Sub
                End If
            End If

            '連携していない得意先を M32Tokskカスタム項目を更新する

            m_tokskData.Clear()

            ' One tokskTyp is reused and re-initialised before each entry is filled and added.
            Dim tokskTyp As New CLS_M32_Toksk.gtypToksk
            For i As Integer = 0 To m_UserAccountDataJoukyou.Count - 1
                ' The loop above never sets UserName for linked rows, so a linked entry reaches
                ' the master only if its UserName is non-blank after WRUserKousin.
                If m_UserAccountDataJoukyou(i).UserName.Trim <> "" Then
                    tokskTyp.Initialize(False)
                    tokskTyp.CD = m_UserAccountDataJoukyou(i).TOKSK_CD
                    tokskTyp.WR_USER_NAME = m_UserAccountDataJoukyou(i).UserName
                    tokskTyp.KousinSiji = defKousin.Upd
                    m_tokskData.Add(tokskTyp)
                End If
            Next
            ' All non-linked entries are written, so their WR_USER_NAME becomes "9" or blank
            ' according to the linkage code.
            For i As Integer = 0 To m_UserAccountDataOnlyMail.Count - 1
                tokskTyp.Initialize(False)
                tokskTyp.CD = m_UserAccountDataOnlyMail(i).TOKSK_CD
                tokskTyp.WR_USER_NAME = m_UserAccountDataOnlyMail(i).UserName
                tokskTyp.KousinSiji = defKousin.Upd
                m_tokskData.Add(tokskTyp)
            Next

            ' Setting the flag before RunWorkerAsync makes Finally leave the form disabled and the
            ' animation running until the worker's completion handler runs.
            blnUpdSt = True

            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If Not blnUpdSt Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Call Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 未処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub

    ''' <summary>
    ''' 無処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub
    ''' <summary>
    ''' 無処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub
    ''' <summary>
    ''' 無処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub
    ''' <summary>
    ''' メールのみ送信処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Dim strMSG As String = ""

        Try

            HideEditor(True)

            'メールを送信しますか？
            If chkMail.Checked = False Then
                ' F10 sends mail only, so it refuses to go on while the mail checkbox is off.
                strMSG = "「アカウント追加通知メールを送信する」チェックがＯＦＦのため、メールは送信されません。"
                Exit Sub
            End If

            'メール未送信で選択したものに対して処理をする
            Dim selectedCells() As Model.CellRange = spdMaster.ActiveSheet.GetSelections() '複数選択
            If selectedCells.Length = 0 Then
                strMSG = "送信対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim cntSouCnt As Integer = 0
            Dim sv As SheetView = spdMaster.ActiveSheet
            For i As Integer = 0 To selectedCells.Length - 1 '選択されている範囲数でLoop
                For j As Integer = 0 To selectedCells(i).RowCount - 1
                    ' The row index is the range's start row plus the offset, so a range at row 3
                    ' with RowCount 2 yields rows 3 and 4.
                    Dim lngRow As Integer = selectedCells(i).Row + j '選択された行番号を取得
                    ' A row counts only when both the user name (column 13) and the mail (column
                    ' 11) are non-blank.
                    If sv.Cells(lngRow, 13).Text.Trim <> "" And sv.Cells(lngRow, 11).Text.Trim <> "" Then
                        cntSouCnt += 1
                    End If
                Next
            Next
            sv = Nothing

            ' More than 10 sendable rows asks for confirmation, zero reports that nothing is
            ' selected, and 1 to 10 sends straight away.
            If cntSouCnt > 10 Then
                If chkMailBccAri.Checked = False Then
                    If MessageBox.Show("メール送信予定件数が " & cntSouCnt & "件 となりますが、このまま更新してよろしいですか？", "WebReportアカウント追加", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    If MessageBox.Show("メール送信予定件数が " & cntSouCnt & "件 となりますが、このまま更新してよろしいですか？" & vbCrLf &
                        "（「はい」で続行するとBCCのアドレスに " & cntSouCnt & "件 のメールが送信されますのでご注意ください）", "WebReportアカウント追加", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Sub
                    End If
                End If
            ElseIf cntSouCnt = 0 Then
                strMSG = "送信対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            ' The count only drives the prompts above; it is not passed to WRUserKousin_MailOnly.
            Call WRUserKousin_MailOnly(strMSG)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' F10 never starts the progress animation, so Finally restores only the enabled state
            ' and the cursor.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 無処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread from bgWorkerKousin_DoWork and returns 0 on success or -255 on any
    ''' failure; the completion handler branches on exactly -255.
    ''' </summary>
    Private Function KousinToksk() As Integer
        Dim strMSG As String = ""

        Dim TokskData = New List(Of CLS_M32_Toksk.gtypToksk)

        KousinToksk = -255

        Try

            ' It writes the shared m_tokskData that F5 filled before starting the worker.
            If TokskWriteList(m_tokskData, strMSG) < 0 Then
                Exit Function
            End If

            KousinToksk = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return KousinToksk

    End Function

    ''' <summary>
    ''' Returns 0 without opening a transaction when the list is Nothing or empty; otherwise every
    ''' entry is written inside one transaction, and the return stays -255 with PO_ErrMsg set if any
    ''' step fails.
    ''' </summary>
    Private Function TokskWriteList(ByRef PI_WriteData As List(Of CLS_M32_Toksk.gtypToksk), ByRef PO_ErrMsg As String) As Integer

        TokskWriteList = -255

        Dim BeginTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            If PI_WriteData Is Nothing = True Then
                TokskWriteList = 0
                Exit Function
            ElseIf PI_WriteData.Count = 0 Then
                TokskWriteList = 0
                Exit Function
            End If

            ' A return of 0 from BeginTrans means the transaction is open; the flag tells Finally
            ' whether a rollback is needed.
            If m_clsToksk.m_Com01.BeginTrans = 0 Then
                BeginTrans = True
            Else
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If

            For i As Integer = 0 To PI_WriteData.Count - 1

                Dim wTyp As CLS_M32_Toksk.gtypToksk = PI_WriteData(i)

                ' Only Upd entries call Update_M32_TOKSK, while Skip and Add do nothing. The first
                ' non-zero return exits, and Finally rolls back the whole batch.
                Select Case wTyp.KousinSiji
                    Case defKousin.Skip
                    Case defKousin.Upd

                        If Update_M32_TOKSK(wTyp, PO_ErrMsg) <> 0 Then
                            Exit Function
                        End If

                    Case defKousin.Add
                End Select

            Next
            ' Clearing BeginTrans after the commit keeps Finally from rolling back a committed
            ' batch.
            m_clsToksk.m_Com01.Commit()

            BeginTrans = False

            TokskWriteList = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            ' A rollback happens only when the result is not 0 and a transaction is open; for
            ' example, an exception in Commit leaves -255 and the flag still True.
            If TokskWriteList <> 0 And BeginTrans = True Then
                m_clsToksk.m_Com01.RollBack()
                BeginTrans = False
            End If
        End Try


    End Function

    Private Sub cboItiranCombo_DropDownClosed(sender As Object, e As EventArgs) Handles cboItiranCombo.DropDownClosed

    End Sub

    ''' <summary>
    ''' コンテナの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitContainer(ByRef PI_Container As Control)

        Dim strMSG As String = ""

        Try

            ' Select Case True runs the first TypeOf branch that matches. Each GrapeCity editor is
            ' emptied or zeroed and made editable with a tab stop, and only Panel and GroupBox
            ' children are searched recursively.
            For Each ctl As Control In PI_Container.Controls

                Select Case True

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox
                        CType(ctl, GrapeCity.Win.Editors.GcTextBox).Text = ""
                        CType(ctl, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False
                        CType(ctl, GrapeCity.Win.Editors.GcTextBox).TabStop = True

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcNumber
                        CType(ctl, GrapeCity.Win.Editors.GcNumber).Value = 0
                        CType(ctl, GrapeCity.Win.Editors.GcNumber).ReadOnly = False
                        CType(ctl, GrapeCity.Win.Editors.GcNumber).TabStop = True

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcDateTime
                        CType(ctl, GrapeCity.Win.Editors.GcDateTime).Text = ""
                        CType(ctl, GrapeCity.Win.Editors.GcDateTime).ReadOnly = False
                        CType(ctl, GrapeCity.Win.Editors.GcDateTime).TabStop = True

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcComboBox

                        ' A combo that has items selects its first one; an empty combo is set to
                        ' -1, meaning no selection.
                        If CType(ctl, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                            CType(ctl, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                        Else
                            CType(ctl, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = -1
                        End If

                        CType(ctl, GrapeCity.Win.Editors.GcComboBox).ReadOnly = False
                        CType(ctl, GrapeCity.Win.Editors.GcComboBox).TabStop = True

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        InitContainer(ctl)

                End Select
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String)
        ' Focus moves forward from sender to the next tab-stop control, searching nested controls
        ' and wrapping at the end.
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Dim strMsg As String = ""

        Try
            ' The result is preset to -255, so an exception inside KousinToksk still reports
            ' failure to the completion handler.
            e.Result = -255
            Dim rtn As Integer = -255

            rtn = KousinToksk()

            e.Result = rtn

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim strMSG As String = ""
        Dim blnClose As Boolean = False

        Try

            ' Since KousinToksk returns only 0 or -255, any other value here means success and the
            ' list panel is hidden.
            If CInt(e.Result) = -255 Then
                Call FK01_FncToTopGamenEx(Me.Handle, strMSG)
            Else
                ShowItiranPanel(False)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Call Ani_ProgressRev1.EndDsp()

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' blnClose is never set True in this handler, so every completion ends in Init mode
            ' with focus on Panel4.
            If blnClose = False Then
                SubChangeMode(MyMode.Init)
                Me.ActiveControl = Panel4
            End If

        End Try

    End Sub

    Private Sub MakeSentakuList()
        ' Clearing first keeps repeated calls from adding duplicates; the three pairs use the same
        ' codes and labels as grid columns 1 and 2.
        With MDL_F92_Main.m_listRenkeiKbn
            .Clear()
            Dim selTyp As gtypValList

            selTyp.value = genmWRRenkeiKbn.Mi
            selTyp.nm = "未連携"
            .Add(selTyp)

            selTyp.value = genmWRRenkeiKbn.Sumi
            selTyp.nm = "連携"
            .Add(selTyp)

            selTyp.value = genmWRRenkeiKbn.Nasi
            selTyp.nm = "連携なし"
            .Add(selTyp)
        End With
    End Sub

    Private Sub SetComboItem(ByRef PI_List As List(Of gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        ' Items are replaced in list order, with each pair's nm used as display text and its value
        ' stored alongside.
        With PO_Cbo
            .Items.Clear()
            For i As Integer = 0 To PI_List.Count - 1
                .AddList(PI_List(i).nm, PI_List(i).value)
            Next
        End With
    End Sub

    ''' <summary>
    ''' コンテナの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitContainerModified(ByRef PI_Container As Control)

        Dim strMSG As String = ""

        Try

            ' This walks the same control types and containers as InitContainer but only clears
            ' the Modified flags, leaving the values as they are.
            For Each ctl As Control In PI_Container.Controls

                Select Case True

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox
                        CType(ctl, GrapeCity.Win.Editors.GcTextBox).Modified = False

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcNumber
                        CType(ctl, GrapeCity.Win.Editors.GcNumber).Modified = False

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcDateTime
                        CType(ctl, GrapeCity.Win.Editors.GcDateTime).Modified = False

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcComboBox
                        CType(ctl, GrapeCity.Win.Editors.GcComboBox).Modified = False

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        InitContainerModified(ctl)

                End Select
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
