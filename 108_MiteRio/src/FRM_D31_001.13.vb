' Supports the detail spread spd1_Main of the FRM_D31_001 form, where each record spans
' m_SpdInfo.DanSuu rows and each field is found by its row offset (Fld(n).Dan) and column
' (Fld(n).Retu). One routine scans those record groups for a row whose two key fields match given
' values. Keyboard routines move an overlay editor between cells by hiding it, changing the active
' cell and showing it again, and they route Ctrl shortcuts to the row menu handlers. Another
' routine writes one-line help for the focused control or spread cell into lblSetumei. These
' routines share the form state m_SpdInfo, m_curRow and m_curCol, and each shows any caught
' exception in a message box from its Finally block.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors

Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "クラス内変数"

#End Region


    ''' <summary>
    ''' SpdのRows内でのHMeiSeqの行を探す
    ''' </summary>
    ''' <param name="PI_HDataNo">			(INP)HDataNo</param>
    ''' <param name="PI_HMeiSeq">		    (INP)HMeiSeq</param>
    ''' <returns>該当ありは0、該当なしは15</returns>
    ''' <remarks></remarks>
    Private Function SearchHMeiSeq_In_SpdRows(ByVal PI_HDataNo As Integer, ByVal PI_HMeiSeq As Integer, ByVal PI_JogaiFirstRow As Integer) As Integer

        ' -255 survives only if an exception is thrown before the scan ends; a match sets 0 and a
        ' full scan without a match sets 15.
        Dim RtnSts As Integer = -255
        ' An empty wMsg means no error; the Finally block shows a dialog only when the Catch has
        ' filled it.
        Dim wMsg As String = ""
        Try
            Dim wintRow As Integer
            Dim wintDanRowStt As Integer
            Dim wintHDataNo As Integer
            Dim wintHMeiSeq As Integer

            ' wintRow starts as the index of the last grid row.
            wintRow = (spd1_Main.RowCount - 1)
            ' When adding rows is allowed, the final DanSuu rows form the blank entry group, so
            ' they are dropped from the scan. For example, RowCount 9 and DanSuu 3 give wintRow 8
            ' - 3 = 5.
            If m_GamenKyoka.RowAdd Then
                wintRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' Stepping by DanSuu makes wintDanRowStt the first row of a group, and the bound
                ' wintRow - (DanSuu - 1) keeps the whole group inside the range. With wintRow 5
                ' and DanSuu 3 the loop visits 0 and 3. With RowCount 3, DanSuu 3 and RowAdd, the
                ' bound is -3, so the body never runs and the result is 15.
                For wintDanRowStt = 0 To (wintRow - (.DanSuu - 1)) Step .DanSuu
                    ' Only a value equal to a group's first row excludes anything. Passing -1, or
                    ' any row that is not a multiple of DanSuu, excludes nothing, because the loop
                    ' variable never takes that value.
                    If wintDanRowStt <> PI_JogaiFirstRow Then
                        ' The cell for field 33 sits at group start plus its Dan offset, in its
                        ' Retu column, and is read as an integer. Field 35 is read the same way
                        ' just below.
                        wintHDataNo = GetCellValue_Integer(spd1_Main, wintDanRowStt + .Fld(33).Dan, .Fld(33).Retu)
                        wintHMeiSeq = GetCellValue_Integer(spd1_Main, wintDanRowStt + .Fld(35).Dan, .Fld(35).Retu)
                        ' Both field values must match. Matching only one of them is not a hit.
                        If wintHDataNo = PI_HDataNo And wintHMeiSeq = PI_HMeiSeq Then
                            RtnSts = 0
                            ' Exit Try leaves with 0 and skips the line that sets 15. The Finally
                            ' block still runs, but wMsg is empty there.
                            Exit Try
                        End If
                    End If
                Next
            End With

            ' Reached only when the loop ends with no hit, including the case where the loop never
            ' runs.
            RtnSts = 15

        Catch ex As System.Exception
            ' Frame 0 of a freshly built StackTrace is this method, so the message names its
            ' declaring type and its method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetMethod().Name
        Finally
            ' The dialog appears before the return, so the caller receives -255 only after the
            ' user has closed it.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnSts

    End Function


#Region "Tab処理"
    '20151022 仕様変更  [追加]
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Mid is 1-based, so this tests characters 4 to 9 of the active control's name. For
        ' example, "cboEditor_Bikou" yields "Editor", so any overlay editor with a three-letter
        ' prefix qualifies. ProcessDialogKey sees Tab before the focused control does.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData <> Windows.Forms.Keys.Tab Then
                Return MyBase.ProcessDialogKey(keyData)
            Else
                ' Focus movement is handed to Com09.SetFocusToNextControl with spd1 and three True
                ' flags. Returning True marks Tab as consumed, so the form's default tab order is
                ' not applied.
                Com09.SetFocusToNextControl(Me, Me.spd1, True, True, True)
                Return True
            End If
        Else
            ' Controls whose names lack "Editor" at that position keep normal dialog-key handling
            ' for every key.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region


#Region "ファンクションキーイベント"
    ''' <summary>
    ''' スプレッド・一覧上でのキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(
            ByVal sender As Object,
            ByVal e As KeyEventArgs) As Boolean

        ' Msg is passed to ChangeMenuEnabled below. Whatever it holds when Finally runs is shown
        ' to the user.
        Dim Msg As String = "" 'メッセージ
        Try
            Dim wIntRowidx As Integer
            Dim wIntColidx As Integer
            Dim wIntMenuSts As Integer

            ' While a dropdown is open, every key is left to the list. e.Handled is not touched,
            ' so the return value is whatever it was on entry.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                '開いているコンボがあればそちらを優先
            Else
                Select Case e.KeyCode

                    Case Keys.Enter '=====================================
                        ' Only a bare Enter moves the cell. Enter with Ctrl, Alt or Shift falls
                        ' through unhandled.
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                            ' The editor's value is committed to the current cell first, so it is
                            ' not lost when the editor is hidden for the move.
                            Call CellUpdateFromEditor(Nothing)
                            ' SearchNextCell returns the target through wIntRowidx and wIntColidx.
                            ' If the target equals the current cell, nothing moves and the key
                            ' stays unhandled.
                            SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, wIntRowidx, wIntColidx)
                            If wIntRowidx = m_curRow AndAlso wIntColidx = m_curCol Then
                            Else
                                ' The key is consumed only when the cell really changes. The steps
                                ' then run in order: hide the editor, make the target cell active,
                                ' and show the editor there. Enter passes True as the last
                                ' ShowEditor argument, while the arrow keys pass False.
                                e.Handled = True

                                Call HideEditor(True)
                                Call spd1_Main.SetActiveCell(wIntRowidx, wIntColidx)
                                Call ShowEditor(wIntRowidx, wIntColidx, True, True)

                            End If

                        End If

                    Case Keys.Up '=====================================
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                            ' On row 0 there is nothing above, so no search is made and the key
                            ' goes to the editor.
                            If m_curRow = 0 Then
                            Else
                                SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, wIntRowidx, wIntColidx)
                                If wIntRowidx = m_curRow AndAlso wIntColidx = m_curCol Then
                                Else
                                    e.Handled = True

                                    Call HideEditor(True)
                                    Call spd1_Main.SetActiveCell(wIntRowidx, wIntColidx)
                                    Call ShowEditor(wIntRowidx, wIntColidx, True, False)

                                End If
                            End If
                        End If

                    Case Keys.Down '=====================================
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                            ' On the last grid row the search is skipped, and Down is left to the
                            ' editor.
                            If m_curRow = spd1_Main.RowCount - 1 Then
                            Else
                                SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, wIntRowidx, wIntColidx)
                                If wIntRowidx = m_curRow AndAlso wIntColidx = m_curCol Then
                                Else
                                    e.Handled = True

                                    Call HideEditor(True)
                                    Call spd1_Main.SetActiveCell(wIntRowidx, wIntColidx)
                                    Call ShowEditor(wIntRowidx, wIntColidx, True, False)

                                End If
                            End If
                        End If

                    Case Keys.Left '=====================================
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                            ' In column 0 Left never leaves the cell.
                            If m_curCol = 0 Then
                            Else
                                ' For text and number editors, Left moves to another cell only if
                                ' the editor is read-only, or if the caret is at position 0 with
                                ' nothing selected. Otherwise Exit Try leaves e.Handled False, so
                                ' the editor moves the caret; for example, with the caret at
                                ' position 3 the key only moves the caret.
                                If TypeOf (sender) Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If .ReadOnly OrElse
                                            (.SelectionStart = 0 And .SelectionLength = 0) Then
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If .ReadOnly OrElse
                                            (.SelectionStart = 0 And .SelectionLength = 0) Then
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                End If
                                '------------------------------
                                SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, wIntRowidx, wIntColidx)
                                If wIntRowidx = m_curRow AndAlso wIntColidx = m_curCol Then
                                Else
                                    e.Handled = True

                                    Call HideEditor(True)
                                    Call spd1_Main.SetActiveCell(wIntRowidx, wIntColidx)
                                    Call ShowEditor(wIntRowidx, wIntColidx, True, False)

                                End If
                            End If
                        End If

                    Case Keys.Right '=====================================
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                            ' ColCnt_Dsp - 1 is the last displayed column, and Right stops there.
                            If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then
                            Else
                                ' Here the caret test is the mirror of Left: SelectionStart must
                                ' equal Text.Length with an empty selection, meaning the caret is
                                ' at the end of the text.
                                If TypeOf (sender) Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If .ReadOnly OrElse
                                            (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If .ReadOnly OrElse
                                            (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                        Else
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcComboBox Then
                                    ' Among combo boxes, only cboEditor_Bikou gets the
                                    ' caret-at-end test. Any other GcComboBox, and any other
                                    ' editor type, moves right straight away.
                                    With CType(sender, GcComboBox)
                                        If .Name = "cboEditor_Bikou" Then
                                            If .ReadOnly OrElse
                                                (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                            Else
                                                Exit Try
                                            End If
                                        End If
                                    End With
                                End If
                                '------------------------------
                                SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, wIntRowidx, wIntColidx)
                                If wIntRowidx = m_curRow AndAlso wIntColidx = m_curCol Then
                                Else
                                    e.Handled = True

                                    Call HideEditor(True)
                                    Call spd1_Main.SetActiveCell(wIntRowidx, wIntColidx)
                                    Call ShowEditor(wIntRowidx, wIntColidx, True, False)

                                End If
                            End If
                        End If

                    Case Keys.I '=====================================
                        If e.Control = True And e.Alt = False And e.Shift = False Then
                            e.Handled = True
                            ' ChangeMenuEnabled is called with the current row to refresh the menu
                            ' Enabled flags before they are read. A result of 0 lets the shortcut
                            ' go on.
                            wIntMenuSts = ChangeMenuEnabled(m_curRow, Msg)
                            If wIntMenuSts = 0 Then
                                ' The click handler runs only if the menu item is enabled for this
                                ' row, so the shortcut has the same limits as the menu item.
                                If mnuRowIns.Enabled Then
                                    Call mnuRowIns_Click(mnuRowIns, Nothing)
                                End If
                            Else
                                'エラーなし前提なのでここは通らない
                            End If
                        End If

                    Case Keys.U '======================================
                        If e.Control = True And e.Alt = False And e.Shift = False Then
                            e.Handled = True
                            ' Ctrl+U follows the same steps, refreshing the menu state first and
                            ' then running the row-up handler only if that item is enabled.
                            wIntMenuSts = ChangeMenuEnabled(m_curRow, Msg)
                            If wIntMenuSts = 0 Then
                                If mnuRowUp.Enabled Then
                                    Call mnuRowUp_Click(mnuRowUp, Nothing)
                                End If
                            Else
                                'エラーなし前提なのでここは通らない
                            End If
                        End If

                    Case Keys.D '=====================================
                        If e.Control = True And e.Alt = False And e.Shift = False Then
                            e.Handled = True
                            ' Ctrl+D repeats the same sequence for the row-down menu item.
                            wIntMenuSts = ChangeMenuEnabled(m_curRow, Msg)
                            If wIntMenuSts = 0 Then
                                If mnuRowDown.Enabled Then
                                    Call mnuRowDown_Click(mnuRowUp, Nothing)
                                End If
                            Else
                                'エラーなし前提なのでここは通らない
                            End If
                        End If

                End Select

            End If

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetMethod().Name
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The return value tells the caller whether the key was consumed. It stays False for every
        ' path left by Exit Try or skipped by the edge checks.
        Return e.Handled

    End Function

#End Region


#Region "    ROW COL選択時１行ヘルプ表示(SetSetumeiのkey)"

    ''' <summary>
    ''' ROW COL選択時　１行説明文表示
    ''' </summary>
    ''' <param name="PI_CtrlName">対象のコントロール名称</param>
    ''' <param name="PI_Row">		対象がスプレッドの場合のアクティブ行</param>
    ''' <param name="PI_Col">		対象がスプレッドの場合のアクティブ列</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' The label is cleared first, so any branch that sets no text leaves it blank, such as
        ' fields 13 and 14 when gunyUSE_IRISU_CASE is not Ari.
        lblSetumei.Text = ""
        ' Each Case compares against a control's Name property, not against a literal string, so
        ' renaming a control keeps its help text matched.
        Select Case PI_CtrlName
            Case txtHtuNo.Name '20151019
                lblSetumei.Text = "【発注No】新規時のみ入力可能です。発注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"

            Case txtJyuNo.Name
                lblSetumei.Text = "【受注No】新規時のみ入力可能です。受注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"


            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"
            Case txtSirskCd.Name
                lblSetumei.Text = "【仕入先コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            Case txtSirskNm1.Name, txtSirskNm2.Name
                lblSetumei.Text = "【仕入先名１～２】仕入先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"

            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"

            Case chkKeijoFl.Name
                lblSetumei.Text = "【仕入計上】チェックONで仕入として計上されます"
            Case txtDenYmd.Name
                lblSetumei.Text = "【仕入日】必須項目です"
            Case txtSimeYmd.Name
                lblSetumei.Text = "【支払締日】仕入日に応じて自動設定されます。必須項目です"

            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により仕入先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】先方(仕入先)の担当者の名前を入力します"
            Case txtChokusoCd.Name
                lblSetumei.Text = "【直送先コード】任意項目です"
            Case txtChokusoNm1.Name, txtChokusoNm2.Name
                lblSetumei.Text = "【直送先名１～２】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtPostNo.Name
                lblSetumei.Text = "【直送先〒】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtAdr1.Name, txtAdr2.Name, txtAdr3.Name, txtAdr4.Name
                lblSetumei.Text = "【直送先住所】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtTelNo.Name
                lblSetumei.Text = "【直送先TEL】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtFaxNo.Name
                lblSetumei.Text = "【直送先FAX】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtTikuCd.Name
                lblSetumei.Text = "【地区】新規時は運用設定により仕入先の地区が初期設定されます"
            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"

            Case btnShipVia.Name
                lblSetumei.Text = "【Ship Via】海外取引先の場合の運送方法を入力します"
            Case cboTuka.Name
                lblSetumei.Text = "【通貨】海外取引先の場合の決済通貨を選択します"
            Case txtRate.Name
                lblSetumei.Text = "【レート】選択した通貨の仕入月のレートが自動設定されます"

            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm1.Name, txtTekiNm2.Name
                lblSetumei.Text = "【摘要１～２】摘要コード入力時にマスタの内容で自動設定されます"

            Case pnlGenkakeFl.Name
                lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります"

            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case lblFilePath.Name
                lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（仕入先からの納品書など）のパスです。参照ボタンから指定できます"
            Case btnFileSansyo.Name
                lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します"
            Case btnFileClear.Name
                lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします"
            Case chkDenchoUpload.Name
                lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします"
            Case txtZeiSum.Name
                lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"


            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            Case btnF11.Name
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            ' Any name not listed is treated as a spread cell. GetSpdFldIdx maps PI_Row and PI_Col
            ' to the field index wintFldIdx and its row offset wintDan within m_SpdInfo.
            Case Else

                Dim wintFldIdx As Integer
                Dim wintDan As Integer = 0
                GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, wintFldIdx, wintDan)
                ' Select Case matches by value, so the out-of-order cases (16 and 17 before 15, 21
                ' to 23 before 19 and 20) behave the same. Indices with no Case, such as 2 or 27,
                ' leave the label blank.
                Select Case wintFldIdx
                    Case 0
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"

                    Case 1
                        lblSetumei.Text = "【(明細)発注No＆発注行No】明細ごとに異なる発注伝票からのリレー入力を行う場合に入力します。F4(space)=発注明細検索画面"

                    Case 3
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case 4
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    Case 5
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
                    Case 6
                        ' The title in gstrKIKAKU_TITLE is used twice, both as the bracketed
                        ' heading and inside the sentence.
                        lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品コード入力時にマスタの" & gstrKIKAKU_TITLE & "が自動設定されます"   '20151015
                    Case 7, 8
                        lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。（ﾛｯﾄ商品：F4、space=倉庫参照、ﾛｯﾄ商品以外：F4=倉庫別在庫一覧、space=倉庫参照）"
                    Case 9
                        lblSetumei.Text = "【LOTNo】ロット管理商品の場合に入力します。F4=ﾛｯﾄ別在庫一覧"
                    Case 10
                        lblSetumei.Text = "【LOT連番】LOTNo入力時にシステムで自動採番されます"
                    Case 11
                        lblSetumei.Text = "【賞味期限】ロット管理商品の場合に賞味期限を入力します"

                    Case 12
                        lblSetumei.Text = "【原単価区分】P=数量×単価、K=重量×単価、のいずれかを指定できます。この指定に応じて仕入金額が自動計算されます"

                    Case 13
                        ' Entered only when gunyUSE_IRISU_CASE is Ari; otherwise the label stays
                        ' empty from the clear at the top.
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます"
                        End If
                    Case 14
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます"
                        End If
                    Case 16
                        lblSetumei.Text = "【仕入重量】原単価区分＝K の場合、重量×単価で金額が計算されます"
                    Case 17
                        lblSetumei.Text = "【重量単位】商品コード入力時にマスタの重量単位が自動表示されます"
                    Case 15
                        lblSetumei.Text = "【仕入数量】原単価区分＝P の場合、数量×単価で金額が計算されます"
                    Case 18
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"

                    Case 21
                        lblSetumei.Text = "【配賦後単価】原単価区分に従って、配賦後金額から求めた数量または重量あたりの単価が表示されます"
                    Case 22
                        lblSetumei.Text = "【仕入単価】商品コード入力時に運用設定や仕入先の単価種類などに応じて自動設定されます。F3=仕入単価履歴画面、F4(space)=仕入単価計算画面"
                        ' When the supplier's GAIKOKU_FL is Soto, a second line is appended after
                        ' vbCrLf instead of replacing the text.
                        If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text = lblSetumei.Text & vbCrLf & "  外貨の場合は入力できません。「外貨単価×レート」が表示されます"
                        End If
                    Case 23
                        lblSetumei.Text = "【仕入金額】自動的に計算されますので基本的には入力不要です"
                        If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text = lblSetumei.Text & vbCrLf & "  外貨の場合は入力できません。「外貨金額×レート」が表示されます"
                        End If
                    Case 19
                        lblSetumei.Text = "【外貨単価】外貨の場合に登録済みの通貨別単価が自動設定されます。仕入先別単価が登録されている場合は仕入先別単価が優先されます。通貨がJPYの場合は入力できません。F3=仕入単価履歴、F4(space)=仕入単価計算"
                    Case 20
                        lblSetumei.Text = "【外貨金額】外貨単価をもとに自動的に計算されます。通貨がJPYの場合は入力できません"

                    Case 24
                        lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します"
                    Case 25
                        lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します"

                    Case 26
                        lblSetumei.Text = "【(明細)受注No＆受注行No】特定の受注に原価引当したい場合のみ入力します。F4(space)=受注明細検索画面"
                    Case 28
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    Case 29 '20150929ここまで
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの仕入用課税区分が自動設定されます"

                    '20151002
                    Case 30   '//配分後金額
                        lblSetumei.Text = "【配賦後金額】仕入金額と配賦金額の合計です"

                    Case 31      '//配賦金額
                        lblSetumei.Text = "【配賦金額】輸出入経費入力から配賦された金額の合計です"

                End Select

                ' This second Select runs after the first and can override its result. Fields 16
                ' and 17 are blanked whenever g_Settei.Hyoji_ItemValue(11) is False.
                Select Case wintFldIdx
                    Case 16, 17
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(11) = False, "", lblSetumei.Text)
                End Select
        End Select


    End Sub
#End Region

End Class
