' Handles the keys pressed in the floating cell editors of the grid spd1_Main, and fills the help
' label lblSetumei for whichever control or grid cell has focus. ProcessDialogKey sees dialog keys
' first. When the btnEditor button is active, it hands the key to FncItiranKeyDown, which either
' moves the editor to another cell or runs a row menu command; only keys that method leaves
' unhandled fall back to Tab handling or to the base form. Every cell move uses the same sequence
' of SearchNextCell, HideEditor, SetActiveCell and ShowEditor, with m_curRow and m_curCol as the
' shared current position. ShowSetumei chooses its help text by control name, or, for a grid cell,
' by the field id that GetSpdFldIdx returns.
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef
Imports MiteRio.MDL_Main
Imports MiteRio.SpdComm2
Imports MiteRio.CtlDef
Imports MiteRio.FK01

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ' *********************************************************************************
    '　関数名: プロセスダイアログキー
    '　関数名: ProcessDialogKey
    ' *********************************************************************************
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True marks the key as processed so the form does nothing more with it; every
        ' branch that does not take the key over returns the base class result instead.
        If TypeOf Me.ActiveControl Is System.Windows.Forms.Button Then
            ' Only the button named btnEditor goes through the grid key handler; any other button
            ' gets plain base handling.
            If CType(Me.ActiveControl, System.Windows.Forms.Button).Name = "btnEditor" Then
                '一覧のコンボボックス以外の操作用

                Dim n As System.Windows.Forms.KeyEventArgs =
                    New System.Windows.Forms.KeyEventArgs(keyData)

                ' keyData carries modifier bits as well as the key, so the KeyEventArgs built from
                ' it gives FncItiranKeyDown a separate KeyCode and Control/Alt/Shift flags to
                ' test. When it returns True, the key has already moved the cell or run a menu
                ' command, and this method falls through to Return True.
                If Not FncItiranKeyDown(sender:=btnEditor, e:=n) Then
                    '一覧の操作が無効だった場合、入力部分で処理するキーとする

                    If keyData = Keys.Tab Then
                        ' SelectNextControl starts from spd1 and moves forward to the next tab
                        ' stop, searching nested controls and wrapping at the end. Because keyData
                        ' must equal Keys.Tab exactly, Shift+Tab carries the Shift flag and goes
                        ' to the base class instead.
                        Me.SelectNextControl(spd1, True, True, True, True)
                    Else
                        Return MyBase.ProcessDialogKey(keyData)
                    End If

                End If

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        Else
            ' Mid is 1-based, so this takes characters 4 to 9 of the control name; for example,
            ' cboEditor_Bikou yields "Editor". A name shorter than 4 characters gives an empty
            ' string and falls through to the base class.
            If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
                If keyData = Keys.Tab Then
                    Me.SelectNextControl(spd1, True, True, True, True)
                Else
                    Return MyBase.ProcessDialogKey(keyData)
                End If
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If

        ' Reached only after a Tab jump or after FncItiranKeyDown handled the key, so the key is
        ' consumed here.
        Return True

    End Function

    ' *********************************************************************************
    '　関数名: 一覧操作キー押下用
    '　機能 : 一覧操作用のキー処理
    ' *********************************************************************************

    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Holds the message to show the user. It is passed to ChangeMenuEnabled and set by the
        ' Catch block, and the Finally block shows it only when it is non-empty.
        Dim strErrShori As String = ""

        ' Each Exit Try below skips the rest of the handling but still runs Finally; the method
        ' then returns whatever e.Handled holds at that moment.
        Try

            'Enterは、ドロップダウン展開中なら無視
            If GetCustomControlIsDroppedDown(sender) = True Then
                ' When GetCustomControlIsDroppedDown reports an open dropdown for the sender,
                ' every key is left unhandled and False is returned, so the list keeps the key.
                Exit Try
            End If

            ' upd_Row and upd_Col receive the target cell from SearchNextCell. When they come back
            ' equal to the current cell, there is nowhere to go and the key stays unhandled.
            Dim upd_Row As Integer
            Dim upd_Col As Integer

            ' The navigation keys act only when no modifier is held; the row commands act only
            ' with Ctrl alone.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '行間移動
                        CellUpdateFromEditor(Nothing)   'カーソル戻る場合が考えられるため
                        ' Only Enter writes the editor value back before searching; the arrow keys
                        ' rely on HideEditor(True) alone.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, upd_Row, upd_Col)
                        ' Example: if the current cell is the last editable one, the search
                        ' returns the same row and column, so Enter returns False and
                        ' ProcessDialogKey passes it on to the base class.
                        If upd_Row = m_curRow AndAlso upd_Col = m_curCol Then Exit Try

                        ' Set only once a real target exists, so the return value tells
                        ' ProcessDialogKey that the key was consumed.
                        e.Handled = True

                        HideEditor(True)
                        spd1_Main.SetActiveCell(upd_Row, upd_Col)
                        ' The move order is: hide the editor on the old cell, make the target the
                        ' active cell, then show the editor there. Enter passes True as the last
                        ' ShowEditor argument, where the arrow moves pass False.
                        ShowEditor(upd_Row, upd_Col, True, True)

                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '上移動
                        If m_curRow = 0 Then Exit Try

                        ' Row 0 has already been ruled out above; an unchanged search result
                        ' leaves Up unhandled.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, upd_Row, upd_Col)
                        If upd_Row = m_curRow AndAlso upd_Col = m_curCol Then Exit Try

                        e.Handled = True

                        HideEditor(True)
                        spd1_Main.SetActiveCell(upd_Row, upd_Col)
                        ShowEditor(upd_Row, upd_Col, True, False)

                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '下移動
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                        ' Down stops at row RowCount - 1. With 10 rows, for example, m_curRow 9
                        ' exits before this search.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, upd_Row, upd_Col)
                        If upd_Row = m_curRow AndAlso upd_Col = m_curCol Then Exit Try

                        e.Handled = True

                        HideEditor(True)
                        spd1_Main.SetActiveCell(upd_Row, upd_Col)
                        ShowEditor(upd_Row, upd_Col, True, False)

                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左移動

                        If m_curCol = 0 Then Exit Try

                        ' For text and number editors, Left moves to another cell only when the
                        ' editor is read-only or the caret sits at position 0 with nothing
                        ' selected. Otherwise Exit Try leaves the key for caret movement; for
                        ' example, with the caret at 3 in "ABCDE", the caret stays in the box.
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If Not (.ReadOnly OrElse ((.SelectionStart = 0) And (.SelectionLength = 0))) Then
                                    Exit Try
                                End If
                            End With

                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If Not (.ReadOnly OrElse ((.SelectionStart = 0) And (.SelectionLength = 0))) Then
                                    Exit Try
                                End If

                            End With

                        ElseIf TypeOf sender Is GcComboBox Then

                            With CType(sender, GcComboBox)
                                ' Among combo boxes, only cboEditor_Bikou gets the caret check.
                                ' Any other combo box moves left at once, as do editor types not
                                ' tested here.
                                If Not (.Name = "cboEditor_Bikou") Then
                                Else
                                    If Not (.ReadOnly OrElse ((.SelectionStart = 0) And (.SelectionLength = 0))) Then
                                        Exit Try
                                    End If
                                End If

                            End With
                        End If

                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, upd_Row, upd_Col)
                        If upd_Row = m_curRow AndAlso upd_Col = m_curCol Then Exit Try

                        e.Handled = True

                        HideEditor(True)
                        spd1_Main.SetActiveCell(upd_Row, upd_Col)
                        ShowEditor(upd_Row, upd_Col, True, False)

                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右移動
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        ' Right mirrors Left but requires the caret at the end, SelectionStart =
                        ' Text.Length, with no selection. The last displayed column, ColCnt_Dsp -
                        ' 1, has already stopped it above, and combo boxes move right with no
                        ' caret check.
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                ' And binds tighter than OrElse, so this reads as ReadOnly OrElse
                                ' (caret at end And no selection), the same test as in the
                                ' GcNumber branch.
                                If Not (.ReadOnly OrElse (.SelectionStart = .Text.Length) And (.SelectionLength = 0)) Then
                                    Exit Try
                                End If
                            End With

                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If Not (.ReadOnly OrElse ((.SelectionStart = .Text.Length) And (.SelectionLength = 0))) Then
                                    Exit Try
                                End If
                            End With
                        End If

                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, upd_Row, upd_Col)
                        If upd_Row = m_curRow AndAlso upd_Col = m_curCol Then Exit Try

                        e.Handled = True

                        HideEditor(True)
                        spd1_Main.SetActiveCell(upd_Row, upd_Col)
                        ShowEditor(upd_Row, upd_Col, True, False)

                    End If

                Case Keys.I
                    ' e.Handled is set before ChangeMenuEnabled runs, so Ctrl plus I, A, U, D or L
                    ' is consumed even when ChangeMenuEnabled returns non-zero or the menu item is
                    ' disabled.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        '行挿入
                        e.Handled = True
                        ' ChangeMenuEnabled runs with the current row before each command, and a
                        ' non-zero return stops the command. The Enabled check that follows reads
                        ' the menu state after that call.
                        If ChangeMenuEnabled(m_curRow, strErrShori) <> 0 Then Exit Try

                        If mnuRowIns.Enabled Then
                            ' The click handler is called directly with Nothing as its event data,
                            ' so the shortcut runs the same code as choosing the menu item.
                            mnuRowIns_Click(mnuRowIns, Nothing)

                        End If
                    End If
                Case Keys.A
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        '複数行挿入
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrShori) <> 0 Then Exit Try

                        If mnuMultiRowIns.Enabled Then
                            mnuMultiRowIns_Click(mnuMultiRowIns, Nothing)

                        End If
                    End If
                Case Keys.U
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        '上へ
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrShori) <> 0 Then Exit Try

                        If mnuRowUp.Enabled Then
                            mnuRowUp_Click(mnuRowUp, Nothing)

                        End If
                    End If
                Case Keys.D
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        '下へ
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrShori) <> 0 Then Exit Try

                        If mnuRowDown.Enabled Then
                            mnuRowDown_Click(mnuRowUp, Nothing)

                        End If
                    End If

                Case Keys.L
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        '行クリア
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrShori) <> 0 Then Exit Try

                        If mnuAllRowDel.Enabled Then
                            mnuAllRowDel_Click(mnuAllRowDel, Nothing)

                        End If
                    End If
            End Select

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names
            ' FncItiranKeyDown and its class below the exception text.
            Dim objStackFrame As StackFrame = (New StackTrace).GetFrame(0)

            strErrShori = ex.Message & vbCrLf & vbCrLf &
                objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStackFrame.GetMethod.Name

        Finally
            ' Runs on an early Exit Try, a normal finish and an exception alike, and shows the
            ' message with C_GAMEN_NAME as the caption.
            If strErrShori <> "" Then
                MessageBox.Show(strErrShori, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        ' After an exception, the result depends on whether e.Handled was set before the throw.
        Return e.Handled

    End Function

    ' *********************************************************************************
    '　関数名: 説明表示
    ' *********************************************************************************
    Private Sub ShowSetumei(PI_CtrlName As String, Optional PI_Row As Integer = -1, Optional PI_Col As Integer = -1)

        ' Cleared first, so a control or field with no case below, or whose case is gated off,
        ' leaves the label empty.
        lblSetumei.Text = ""

        ' PI_CtrlName is compared with the Name of each control, and the first matching Case sets
        ' the text; controls that belong together share one message.
        Select Case PI_CtrlName
            Case txtMitNo.Name
                lblSetumei.Text = "【見積No】新規時は自動採番されます。修正・削除時は対象の見積Noを入力します"
            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            Case txtTokskNm1.Name, txtTokskNm2.Name
                lblSetumei.Text = "【得意先名１～２】得意先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"
            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"
            Case txtDenYmd.Name
                lblSetumei.Text = "【見積日】必須項目です"
            Case pnlMitState.Name
                lblSetumei.Text = "【状況】見積のみ受注リレーできます。仮見積は同一案件を複数見積した場合などにも利用できます。失注は見積書を発行できません"
            Case txtJyuKakudo.Name
                lblSetumei.Text = "【受注確度】任意項目です"
            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtNounyuCd.Name
                lblSetumei.Text = "【納入先コード】任意項目です"
            Case txtNounyuNm1.Name, txtNounyuNm2.Name
                lblSetumei.Text = "【納入先名１～２】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtPostNo.Name
                lblSetumei.Text = "【納入先〒】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtAdr1.Name, txtAdr2.Name, txtAdr3.Name, txtAdr4.Name
                lblSetumei.Text = "【納入先住所】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtTelNo.Name
                lblSetumei.Text = "【納入先TEL】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtFaxNo.Name
                lblSetumei.Text = "【納入先FAX】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtNounyuGotantou.Name
                lblSetumei.Text = "【納入先ご担当者名】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtTikuCd.Name
                lblSetumei.Text = "【地区】新規時は運用設定により得意先の地区が初期設定されます"
            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前を入力します"
            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"
            Case txtNounyuKigenCd.Name, txtNounyuKigenNm.Name
                lblSetumei.Text = "【納入期限】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"
            Case txtTorihikiCd.Name, txtTorihikiNm.Name
                lblSetumei.Text = "【取引方法】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"
            Case txtNounyuBasyoCd.Name, txtNounyuBasyoNm.Name
                lblSetumei.Text = "【納入場所】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"
            Case txtYukoKigenCd.Name, txtYukoKigenNm.Name
                lblSetumei.Text = "【有効期限】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"
            Case btnShipVia.Name
                lblSetumei.Text = "【Ship Via】海外取引先の場合の運送方法を入力します"
            Case cboVesselNameTitle.Name
                lblSetumei.Text = "【船名等タイトル】見積書等の出力時はここで選んだ文言が印字されます"
            Case btnVessel.Name
                lblSetumei.Text = "【船名等】海外取引先の場合の運送時の船便名等を入力します"
            Case cboTuka.Name
                lblSetumei.Text = "【通貨】海外取引先の場合の決済通貨を選択します"
            Case txtRate.Name
                lblSetumei.Text = "【レート】選択した通貨の見積月のレートが自動設定されます"
            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm1.Name, txtTekiNm2.Name
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます"
                lblSetumei.Text &= vbCrLf & "  海外の得意先の場合、海外文書の「Terms」に入力内容が出力されます"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case txtZeiSum.Name
                lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"
            Case txtNebiki.Name
                lblSetumei.Text = "【値引き】伝票合計額に対しての値引きを入力できます。"
                lblSetumei.Text &= vbCrLf & "  外貨の場合は使用できません"
            Case chkSokuden_Mit.Name
                lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に各種帳票の即時発行を行います"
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
            Case Else
                Dim Ret As Integer

                ' Any name not listed above is treated as a grid cell. GetSpdFldIdx maps PI_Row
                ' and PI_Col through m_SpdInfo to a field id in Ret; both default to -1 when the
                ' caller passes only a name.
                GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, Ret, 0)

                Select Case Ret

                    Case fldId.DelChk
                        '削除
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"

                    Case fldId.LOSS_FL
                        '失注
                        lblSetumei.Text = "【失注】この行を失注扱いにする場合はチェックをつけて下さい"

                    Case fldId.DENKU_RM
                        '伝区
                        lblSetumei.Text = "【伝区】リストから選択して下さい"

                    Case fldId.JYU_SUMI_FL
                        '受注済
                        lblSetumei.Text = "【受注済】受注リレーされると自動的にONになります"

                    Case fldId.HIN_CD
                        '商品CD
                        lblSetumei.Text = "【商品コード】摘要/メモ以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"

                    Case fldId.HIN_NM1
                        '品名
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"

                    Case fldId.KIKAKU
                        '規格
                        lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品コード入力時にマスタの" & gstrKIKAKU_TITLE & "が自動設定されます"

                    Case fldId.IRI_SUR
                        '入数
                        If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます"
                        End If

                    Case fldId.CASE_SUR
                        'ケース数
                        lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます。単価区分が「Ｃ」の場合は金額がケース数に応じて計算されます"

                    Case fldId.G_TANKA_FL
                        '原単価区分
                        lblSetumei.Text = "【原単価区分】P=数量×単価、K=重量×単価のいずれかを指定できます。この指定に応じて見積原価が自動計算されます"

                    Case fldId.TANKA_FL
                        '単価区分
                        lblSetumei.Text = "【単価区分】P=数量×単価、C=ケース×単価、K=重量×単価のいずれかを指定できます。この指定に応じて見積金額が自動計算されます"

                    Case fldId.JUR
                        '重量
                        lblSetumei.Text = "【見積重量】単価区分または原単価区分が「Ｋ」の場合は金額および原価が重量に応じて計算されます"

                    Case fldId.JUR_TANI_NM
                        '重量単位
                        lblSetumei.Text = "【重量単位】商品コード入力時にマスタの重量単位が自動表示されます"

                    Case fldId.SUR
                        '数量
                        lblSetumei.Text = "【見積数量】単価区分または原単価区分が「Ｐ」の場合は金額および原価が数量に応じて計算されます"

                    Case fldId.TANI_NM
                        '単位
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"

                    Case fldId.GENTANKA
                        '原単価
                        lblSetumei.Text = "【見積原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"

                    Case fldId.GEN_ZEIOFF
                        '見積原価
                        lblSetumei.Text = "【見積原価】自動的に計算されますので基本的には入力不要です"

                    Case fldId.TANKA
                        '単価
                        lblSetumei.Text = "【見積単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価履歴、F4(space)=売上単価計算"

                        ' For a customer whose m_Toksk.GAIKOKU_FL is Soto, an extra line is added
                        ' below the main text with vbCrLf; the amount column below does the same.
                        If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は使用できません"
                        End If

                    Case fldId.KIN
                        '金額
                        lblSetumei.Text = "【見積金額】自動的に計算されますので基本的には入力不要です"

                        If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は入力できません。「外貨金額×レート」が表示されます"
                        End If

                    Case fldId.GAI_TANKA
                        '外貨単価
                        lblSetumei.Text = "【外貨単価】外貨の場合に登録済みの通貨別単価が自動設定されます。得意先別単価が登録されている場合は得意先別単価が優先されます。通貨がJPYの場合は入力できません。F3=売上単価履歴、F4(space)=売上単価計算"

                    Case fldId.GAI_KIN
                        '外貨金額
                        lblSetumei.Text = "【外貨金額】外貨単価をもとに自動的に計算されます。通貨がJPYの場合は入力できません"

                    Case fldId.BIKOU
                        '備考１
                        lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します"

                    Case fldId.BIKOU2
                        '備考２
                        lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します"

                    Case fldId.SOUKO_CD, fldId.SOUKO_RM
                        '倉庫コード
                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。 F4=倉庫別在庫一覧、space=倉庫参照"
                        End If

                    Case fldId.SIRSK_CD
                        '仕入先コード
                        lblSetumei.Text = "【仕入先】この明細の商品の仕入先を入力します。仕入先を入力することで受注入力時に同時発注処理の対象になります"

                    Case fldId.CHECK_MK
                        'チェックマーク
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"

                    Case fldId.KAZEI_RM
                        '課税区分
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"

                End Select

                ' A second pass after the text is chosen: it blanks the text when the matching
                ' g_Settei.Hyoji_ItemValue setting is False, so it must stay after the first
                ' Select. For example, Ret = JUR with Hyoji_JUR False ends with an empty label.
                Select Case Ret
                    Case fldId.JUR, fldId.JUR_TANI_NM
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_JUR) = False, "", lblSetumei.Text)

                    Case fldId.GENTANKA, fldId.GEN_ZEIOFF
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_GENKA) = False, "", lblSetumei.Text)

                    ' The literal 26 is compared with Ret in the same way as the named ids and is
                    ' tied to the Hyoji_SIRSK display setting.
                    Case 26
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_SIRSK) = False, "", lblSetumei.Text)

                End Select


        End Select

    End Sub

End Class
