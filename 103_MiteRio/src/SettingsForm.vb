' Lists the journal account settings for one transfer type, with one sheet per slip
' classification, and lets the user edit a row in AccountDetailForm and save all edits with F5.
' Picking a transfer type in the combo sets g_nTenkiKbn and runs SubDataRead, which fills
' DenBnrRecords through Read_C83_BUGYO and then redraws every sheet. Sheet index, DenBnrRecords
' index and DenBnrIdx are kept equal, and a sheet's row index equals the KmkLst index, so the
' active cell maps straight to one list entry. The F5 button's enabled state also serves as the
' unsaved-edits flag: it goes on after an accepted edit when the user has execute rights, and off
' after every read.
Option Explicit On

''' <summary>
''' 奉行仕訳科目設定：転記種類ごとに、伝票分類（売上・仕入・入金・支払・自動）のシートへ仕訳科目を一覧し、
''' 編集で個別設定画面（AccountDetailForm）を開き、F5 で C83_BUGYO へ更新する。
''' </summary>
Partial Public Class SettingsForm
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = C_MSGBOX_TITLE

    '一覧の列
    Private Enum SpdCol
        ''' <summary>
        ''' Each value is a column index, the same in every sheet; ColCount sits after the last
        ''' column, so it gives the column count of 8.
        ''' </summary>
        DENKU_CD = 0    '伝区
        DENKU_RM        '伝区名称
        GENKAKE_FL_NM   '現掛
        KARI_BMN        '借方部門
        KARI_KMK        '借方科目
        KASI_BMN        '貸方部門
        KASI_KMK        '貸方科目
        TEKIYOU         '摘要
        ColCount
    End Enum

    Private m_clsBugyo As JournalMaster
    ''' <summary>
    ''' Read once in the constructor and passed to AccountDetailForm; it must be True before F5 is
    ''' enabled after an edit.
    ''' </summary>
    Private m_CanEdit As Boolean            '実行権限
    ''' <summary>
    ''' Starts at -1, which matches no combo item, so the first selection made in Load passes the
    ''' equality test and triggers a read; after that it holds the index whose data is on screen,
    ''' and a cancelled switch restores it.
    ''' </summary>
    Private m_TenkiIdx As Integer = -1      '表示中の転記種類（コンボのインデックス）

    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            Me.Text = C_GAMEN_NAME

            '利用者の権限を取得
            m_CanEdit = FK01.FK01_Kengen_CanExecute(-1)

            m_clsBugyo = New JournalMaster(FK01.gcnnMain)

            '伝票分類ごとのシート
            SpreadControl.Sheets.Count = 0
            ' Sheet i is made for DenBnrRecords(i), so sheet index and DenBnrIdx stay equal;
            ' clearing Sheets.Count above keeps designer sheets from shifting this numbering.
            For i As Integer = 0 To DenBnrRecords.Length - 1
                ' Initialized here only to get DEN_BNR_NM for the sheet tab; the lists are loaded
                ' later by Read_C83_BUGYO.
                DenBnrRecords(i).Initialize(CType(i, DenBnrIdx))
                Dim sht As New FarPoint.Win.Spread.SheetView()
                sht.SheetName = DenBnrRecords(i).DEN_BNR_NM
                sht.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
                sht.RowCount = 0
                sht.ColumnCount = SpdCol.ColCount
                SetColumn(sht, SpdCol.DENKU_CD, "伝区", 50)
                SetColumn(sht, SpdCol.DENKU_RM, "伝区名称", 200)
                SetColumn(sht, SpdCol.GENKAKE_FL_NM, "現掛", 50)
                SetColumn(sht, SpdCol.KARI_BMN, "借方部門", 80)
                SetColumn(sht, SpdCol.KARI_KMK, "借方科目", 80)
                SetColumn(sht, SpdCol.KASI_BMN, "貸方部門", 80)
                SetColumn(sht, SpdCol.KASI_KMK, "貸方科目", 80)
                SetColumn(sht, SpdCol.TEKIYOU, "摘要", 200)
                SpreadControl.Sheets.Add(sht)
            Next

        Catch ex As Exception
            ' GetFrame(0) is the method holding this Catch, so the message names that class and
            ' method, not the place the exception was thrown.
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort lets whoever created the form see that construction failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub SetColumn(ByVal PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_Col As SpdCol, ByVal PI_Label As String, ByVal PI_Width As Single)
        PI_Sheet.Columns(PI_Col).Label = PI_Label
        PI_Sheet.Columns(PI_Col).Width = PI_Width
    End Sub

    Private Sub SettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try
            ' A negative result ends Load early, and Finally shows any message the call put in
            ' strErrMsg.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            ' Both start off; only a successful SubDataRead turns the edit button on.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
            btnEditor.Enabled = False

            '転記区分を初期化する（コンボのインデックス＝転記区分－1）
            cboTenkiKbn.SelectedIndex = genmTenkiKbn.Denpyo - 1

        Catch ex As Exception
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub cboTenkiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTenkiKbn.SelectedIndexChanged
        ' This also stops the re-entry caused by reverting SelectedIndex below, which raises the
        ' event again with the old index.
        If cboTenkiKbn.SelectedIndex = m_TenkiIdx Then Exit Sub

        ' 未更新の編集があれば破棄を確認する
        If btnF5.Enabled Then
            ' F5 is only enabled after an accepted edit since the last read, so its state is the
            ' test for unsaved changes.
            If MessageBox.Show("入力内容を破棄し、転記種類を切り替えます。よろしいですか？", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                cboTenkiKbn.SelectedIndex = m_TenkiIdx
                Exit Sub
            End If
        End If

        m_TenkiIdx = cboTenkiKbn.SelectedIndex
        ' The combo index is the transfer type minus one, so index 0 gives type 1.
        g_nTenkiKbn = CType(m_TenkiIdx + 1, genmTenkiKbn)
        Call SubDataRead()
    End Sub

    ''' <summary>転記種類の仕訳科目を読み込み、各シートへ表示する</summary>
    Private Sub SubDataRead()
        Dim strErrMsg As String = ""
        Try
            ' The form is disabled during the read, and Finally re-enables it on every path,
            ' including the early exit.
            Me.Enabled = False
            FK01.FK01_WriteOpeLog("表示", "転記種類: " & cboTenkiKbn.Text)

            ' On failure no sheet is redrawn, and Finally disables the edit button when a message
            ' is present.
            If Read_C83_BUGYO(strErrMsg) < 0 Then Exit Sub

            For i As Integer = 0 To DenBnrRecords.Length - 1
                SetSpdFromList(CType(i, DenBnrIdx))
            Next

            ' Freshly read data has no pending edits, so F5 goes off.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
            btnEditor.Enabled = True

        Catch ex As Exception
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            Me.Enabled = True
            If strErrMsg <> "" Then
                btnEditor.Enabled = False
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>伝票分類ごとの科目リストを C83_BUGYO・C06_DENKU から取得する</summary>
    Private Function Read_C83_BUGYO(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        For i As Integer = 0 To DenBnrRecords.Length - 1
            ' Each record is re-initialized for its classification before GetMstLst fills its
            ' KmkLst for the current g_nTenkiKbn.
            DenBnrRecords(i).Initialize(CType(i, DenBnrIdx))
            With DenBnrRecords(i)
                ' Returns at the first classification that fails, so later ones are not fetched in
                ' this call; PO_ErrMsg carries GetMstLst's message.
                If m_clsBugyo.GetMstLst(.DEN_BNR_CD, g_nTenkiKbn, .KmkLst, PO_ErrMsg) < 0 Then Return -255

                ' 未登録の伝区は、登録時のキーをここで持たせる
                For j As Integer = 0 To .KmkLst.Count - 1
                    Dim kmk As JournalMaster.JournalEntry = .KmkLst(j)
                    ' An entry with ExistFlg False has no C83_BUGYO row yet, so it gets the key
                    ' fields that an Add in MakeUpdLst needs, with DENKU_CD taken from the
                    ' C06_DENKU code.
                    If kmk.ExistFlg = False Then
                        kmk.CompanyCode = FK01.gstrKaiCd
                        kmk.TENKI_KBN = g_nTenkiKbn
                        kmk.DENKU_CD = kmk.C06_DENKU_CD
                        ' 取引先区分は、個別設定画面が設定可能とする値の先頭（なしが可能ならなし）を初期値にする
                        Dim yuko As gtypYukoJudge = JudgeYuko_HjoFl_And_ToriskKbn(g_nTenkiKbn, CType(i, DenBnrIdx), kmk.DENKU_CD)
                        ' When a side's list is empty, that side's TORISK_KBN stays as GetMstLst
                        ' returned it.
                        If yuko.KariToriskKbnLst.Count > 0 Then kmk.KARI_TORISK_KBN = yuko.KariToriskKbnLst(0)
                        If yuko.KasiToriskKbnLst.Count > 0 Then kmk.KASI_TORISK_KBN = yuko.KasiToriskKbnLst(0)
                        ' The entry is written back by index so that KmkLst holds the filled-in
                        ' keys.
                        .KmkLst(j) = kmk
                    End If
                Next
            End With
        Next
        Return 0
    End Function

    ''' <summary>科目リストを伝票分類のシートへ表示する</summary>
    Private Sub SetSpdFromList(ByVal PI_DenBnrIdx As DenBnrIdx)
        ' This relies on the sheet index being equal to DenBnrIdx, as set up in the constructor.
        Dim sht As FarPoint.Win.Spread.SheetView = SpreadControl.Sheets(PI_DenBnrIdx)
        sht.RowCount = 0
        ' Row i shows KmkLst(i); ShowKobetuGamen depends on this to map the active row back to its
        ' entry.
        sht.RowCount = DenBnrRecords(PI_DenBnrIdx).KmkLst.Count
        For i As Integer = 0 To DenBnrRecords(PI_DenBnrIdx).KmkLst.Count - 1
            SetSpdRow(sht, i, DenBnrRecords(PI_DenBnrIdx).KmkLst(i))
        Next
    End Sub

    Private Sub SetSpdRow(ByVal PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_Row As Integer, ByVal PI_Kmk As JournalMaster.JournalEntry)
        Dim strGenKake As String
        ' For example, a Mae flag with C06_MUKE_FUGO 1 shows 前受 and with 0 shows 前払, while any
        ' flag outside the three cases shows blank.
        Select Case PI_Kmk.C06_GENKAKE_FL
            Case FKDef.genmGenKakeFl.Kake
                strGenKake = "掛"
            Case FKDef.genmGenKakeFl.Cash
                strGenKake = "現金"
            Case FKDef.genmGenKakeFl.Mae
                If PI_Kmk.C06_MUKE_FUGO <> 0 Then
                    strGenKake = "前受"
                Else
                    strGenKake = "前払"
                End If
            Case Else
                strGenKake = ""
        End Select

        PI_Sheet.Cells(PI_Row, SpdCol.DENKU_CD).Text = PI_Kmk.C06_DENKU_CD
        PI_Sheet.Cells(PI_Row, SpdCol.DENKU_RM).Text = PI_Kmk.C06_DENKU_RM
        PI_Sheet.Cells(PI_Row, SpdCol.GENKAKE_FL_NM).Text = strGenKake
        PI_Sheet.Cells(PI_Row, SpdCol.KARI_BMN).Text = PI_Kmk.KARI_BMN
        PI_Sheet.Cells(PI_Row, SpdCol.KARI_KMK).Text = PI_Kmk.KARI_KMK
        PI_Sheet.Cells(PI_Row, SpdCol.KASI_BMN).Text = PI_Kmk.KASI_BMN
        PI_Sheet.Cells(PI_Row, SpdCol.KASI_KMK).Text = PI_Kmk.KASI_KMK
        PI_Sheet.Cells(PI_Row, SpdCol.TEKIYOU).Text = PI_Kmk.Description
    End Sub

    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        Call ShowKobetuGamen()
    End Sub

    Private Sub SpreadControl_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles SpreadControl.CellDoubleClick
        ' A double-click follows the edit button's state, so no detail form opens before a
        ' successful read.
        If btnEditor.Enabled Then Call ShowKobetuGamen()
    End Sub

    ''' <summary>選択行の個別設定画面を開き、OK なら一覧へ反映する</summary>
    Private Sub ShowKobetuGamen()
        Dim strErrMsg As String = ""
        Dim frmDetail As AccountDetailForm = Nothing
        Try
            ' The active sheet selects the slip classification, because sheet index equals
            ' DenBnrIdx.
            Dim sheetIdx As Integer = SpreadControl.ActiveSheetIndex
            If sheetIdx < 0 Then Exit Sub
            Dim row As Integer = SpreadControl.Sheets(sheetIdx).ActiveRowIndex
            ' An active row outside KmkLst opens nothing; a sheet with no rows, for example, gives
            ' nothing to edit.
            If row < 0 OrElse row >= DenBnrRecords(sheetIdx).KmkLst.Count Then Exit Sub

            ' The chosen classification and row are handed over through these shared fields, not
            ' through constructor arguments.
            g_nDenBnrIdx = CType(sheetIdx, DenBnrIdx)
            g_nKmkLstIdx = row

            ' 前回の OK が残らないよう、開く前に倒す
            g_bC83_OkClick = False
            frmDetail = New AccountDetailForm(m_CanEdit)
            ' If DialogResult is Abort right after construction, the dialog is skipped,
            ' g_bC83_OkClick stays False and nothing is redrawn.
            If frmDetail.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                frmDetail.ShowDialog(Me)
            End If

            If g_bC83_OkClick = False Then Exit Sub

            ' Only this row is redrawn, from the list entry at the same index.
            SetSpdRow(SpreadControl.Sheets(sheetIdx), row, DenBnrRecords(sheetIdx).KmkLst(row))
            ' Without execute rights the row is still redrawn, but F5 stays off, so nothing can be
            ' saved.
            If m_CanEdit Then
                SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            End If

        Catch ex As Exception
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            ' ShowDialog does not dispose a form when it closes, so it is disposed here on every
            ' path.
            If frmDetail IsNot Nothing Then frmDetail.Dispose()
            ' 個別設定画面を閉じた後は一覧へフォーカスを戻す（F5 等のキーが本画面に届くように）
            SpreadControl.Focus()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>F5：更新</summary>
    Protected Overrides Sub SubF5Syori()
        FK01.FK01_WriteOpeLog("更新", "転記種類: " & cboTenkiKbn.Text)
        Call SubDataUpdate()
    End Sub

    ''' <summary>編集された科目を C83_BUGYO へ書き込み、読み直す</summary>
    Private Sub SubDataUpdate()
        Dim strErrMsg As String = ""
        ' Set only after a successful write, so the reread runs outside this Try and after the
        ' form is enabled again.
        Dim bDone As Boolean = False
        Try
            Me.Enabled = False

            Dim updLst As New List(Of JournalMaster.JournalEntry)
            ' A result of 15 means no edited entry was found; Finally shows the message and
            ' nothing is written.
            If MakeUpdLst(updLst) = 15 Then
                strErrMsg = "変更されていません。"
                Exit Sub
            End If

            ' The server clock, not the client's, gives the maintenance timestamp shared by the
            ' whole batch.
            Dim strMntYmd As String = FK01.gcnnMain.GetSvrTime(False)
            ' Any nonzero result counts as failure; a generic message is used only when
            ' WriteFromList gave none, and nothing is reread, so the edits stay on screen with F5
            ' still on.
            If m_clsBugyo.WriteFromList(updLst, strMntYmd, True, strErrMsg) <> 0 Then
                If strErrMsg = "" Then strErrMsg = "奉行仕訳マスタの更新に失敗しました。"
                Exit Sub
            End If
            bDone = True

        Catch ex As Exception
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        frm.GetMethod().ReflectedType.ToString & vbCrLf &
                        frm.GetMethod().Name
        Finally
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        If bDone Then
            ' 更新後の件数・カウンタで読み直す
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
            Call SubDataRead()
        End If
    End Sub

    ''' <summary>
    ''' 編集された科目を更新一覧に集める。削除チェックは登録済みなら削除、未登録なら対象外；
    ''' それ以外は登録済みなら更新、未登録なら追加。0＝対象有り、15＝対象無し。
    ''' </summary>
    Private Function MakeUpdLst(ByVal PO_UpdLst As List(Of JournalMaster.JournalEntry)) As Integer
        ' The caller's list is emptied first, so the result reflects only this pass.
        PO_UpdLst.Clear()
        For i As Integer = 0 To DenBnrRecords.Length - 1
            With DenBnrRecords(i)
                ' A record not flagged as edited is skipped whole; within a record, only entries
                ' with IsEdited are collected.
                If .EdtFlg = False Then Continue For
                For j As Integer = 0 To .KmkLst.Count - 1
                    Dim kmk As JournalMaster.JournalEntry = .KmkLst(j)
                    If kmk.IsEdited = False Then Continue For
                    ' For example, a deleted entry that exists becomes Del, a deleted entry that
                    ' was never registered becomes Skip, and a kept entry that was never
                    ' registered becomes Add.
                    If kmk.DelChk Then
                        If kmk.ExistFlg Then
                            kmk.KousinSiji = JournalMaster.UpdateKind.Del
                        Else
                            kmk.KousinSiji = JournalMaster.UpdateKind.Skip
                        End If
                    Else
                        If kmk.ExistFlg Then
                            kmk.KousinSiji = JournalMaster.UpdateKind.Update
                        Else
                            kmk.KousinSiji = JournalMaster.UpdateKind.Add
                        End If
                    End If
                    ' The current input user is stamped on every collected entry.
                    kmk.INPMAN = FK01.gstrInpMan
                    PO_UpdLst.Add(kmk)
                Next
            End With
        Next
        If PO_UpdLst.Count > 0 Then Return 0
        Return 15
    End Function

End Class
