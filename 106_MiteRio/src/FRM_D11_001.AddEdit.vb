' Handles keyboard navigation in the detail grid editor of a slip entry form, shows help text for
' the focused control or grid column, and resets the form into the first stage of new-slip entry.
' FncItiranKeyDown turns unmodified arrow and Enter keys into moves between cells: it asks
' SearchNextCell for a target, then hides the floating editor, moves spd1_Main's active cell and
' reopens the editor there. Ctrl+I, Ctrl+U and Ctrl+D call the row menu handlers after
' ChangeMenuEnabled refreshes their Enabled state for the current row. The methods share m_curRow,
' m_curCol and m_SpdInfo, and ShowSetumei maps a grid position to a field id through GetSpdFldIdx.
' SubModeAdd_1 gets a slip number from FK01_GetSaiban, clears header state, calls
' SubChangeMode(MyMode.Add_1), and always shows the form and sets focus afterwards.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '**********************************************************************************
    '　処理概要：キー(F1除く)押下処理
    '　　　　　　遷移先にタブがある場合はタブ移動を行う。
    '　　　　　　明細行にある場合は、スプレッドフォーカス処理を行う。
    '　　　　　　オーバーライド
    '　パラメタ：sender : オブジェクト（Control.Eventsのsender）
    '　　　　　　e      : イベント引数（Control.Eventsのe）
    '　戻り値　：なし
    '**********************************************************************************
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean
        Const THIS_METHOD_NAME = C_MODULE_NAME & ".FncItiranKeyDown"

        ' An empty string means no error. The Finally block shows a warning box only when this has
        ' text, and it can be filled by the Catch block or by ChangeMenuEnabled.
        Dim strErrerMsg As String = ""
        ' Filled in by SearchNextCell. When no move is possible they come back equal to m_curRow
        ' and m_curCol, which is what each "last cell" check tests.
        Dim lngNextRow As Integer   '移動先行index
        Dim lngNextCol As Integer   '移動先列index

        Try
            'DropDown中の場合、移動処理は行わない
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            ' Exit Try jumps to Finally with e.Handled still False unless a branch has already set
            ' it, so the key goes on to the control's own default handling.
            Select Case e.KeyCode

                Case Keys.Enter
                    ' Enter with no modifier keys first writes the editor's value into the current
                    ' cell, so typed text is kept when the editor moves away.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        CellUpdateFromEditor()

                        ' NextEditableNoSkip is used only for Enter, while the arrow keys search
                        ' in a fixed direction.
                        Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, lngNextRow, lngNextCol)
                        '最終セルだった場合は移動せず
                        If (lngNextRow = m_curRow) AndAlso (lngNextCol = m_curCol) Then Exit Try

                        ' Handled is set only after a real target has been found. Enter on the
                        ' last editable cell therefore stays unhandled and falls through.
                        e.Handled = True
                        ' The editor is hidden before the active cell changes and reopened at the
                        ' new cell. Only the Enter path passes the two extra True arguments to
                        ' ShowEditor.
                        HideEditor(True)
                        spd1_Main.SetActiveCell(lngNextRow, lngNextCol)
                        ShowEditor(lngNextRow, lngNextCol, True, True)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Up on row 0 returns early without searching.
                        If m_curRow = 0 Then Exit Try
                        Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, lngNextRow, lngNextCol)
                        '最終セルだった場合は移動せず
                        If (lngNextRow = m_curRow) AndAlso (lngNextCol = m_curCol) Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(lngNextRow, lngNextCol)
                        ShowEditor(lngNextRow, lngNextCol)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Down on the last grid row returns early. For example, with RowCount 5,
                        ' the guard applies at m_curRow 4.
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
                        Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, lngNextRow, lngNextCol)
                        '最終セルだった場合は移動せず
                        If (lngNextRow = m_curRow) AndAlso (lngNextCol = m_curCol) Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(lngNextRow, lngNextCol)
                        ShowEditor(lngNextRow, lngNextCol)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Left on display column 0 is left to the control.
                        If m_curCol = 0 Then Exit Try

                        ' For a text or number editor, Left leaves the cell only when the editor
                        ' is read-only or its caret sits at position 0 with nothing selected.
                        ' Otherwise the key just moves the caret inside the text. Editors of any
                        ' other type leave the cell at once.
                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                If (.ReadOnly OrElse (.SelectionStart = 0 And .SelectionLength = 0)) = False Then Exit Try
                            End With

                        ElseIf TypeOf sender Is GcNumber Then
                            With DirectCast(sender, GcNumber)
                                If (.ReadOnly OrElse (.SelectionStart = 0 And .SelectionLength = 0)) = False Then Exit Try
                            End With
                        End If
                        Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, lngNextRow, lngNextCol)
                        '最終セルだった場合は移動せず
                        If (lngNextRow = m_curRow) AndAlso (lngNextCol = m_curCol) Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(lngNextRow, lngNextCol)
                        ShowEditor(lngNextRow, lngNextCol)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The right edge comes from m_SpdInfo.ColCnt_Dsp, the count of displayed
                        ' columns, rather than from the grid's own column count.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        '伝区ComboBoxがレスポンスが悪くなるため、ComboBoxのコードを一部変更
                        '伝区カーソル位置関連はコードを追う難易度が大幅に上がり、前任がなしとした(弊害がなかった)ため
                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                If (.ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0)) = False Then Exit Try
                            End With

                        ElseIf TypeOf sender Is GcNumber Then
                            With DirectCast(sender, GcNumber)
                                If (.ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0)) = False Then Exit Try
                            End With

                        ElseIf TypeOf sender Is GcComboBox Then
                            With DirectCast(sender, GcComboBox)
                                ' Among combo boxes, only the one named cboEditor_Bikou gets the
                                ' caret-at-end check. Every other combo box moves to the next cell
                                ' on Right straight away.
                                If .Name = "cboEditor_Bikou" Then
                                    If (.ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0)) = False Then Exit Try
                                End If
                            End With
                        End If
                        Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, lngNextRow, lngNextCol)
                        '最終セルだった場合は移動せず
                        If (lngNextRow = m_curRow) AndAlso (lngNextCol = m_curCol) Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(lngNextRow, lngNextCol)
                        ShowEditor(lngNextRow, lngNextCol)
                    End If

                Case Keys.I
                    ' The Ctrl shortcuts set Handled before anything else, so the key is consumed
                    ' even when ChangeMenuEnabled reports a non-zero result and the action is
                    ' skipped.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        ' ChangeMenuEnabled recomputes which row menus are allowed for m_curRow.
                        ' The Enabled check that follows therefore applies the same rules as
                        ' clicking the menu.
                        If ChangeMenuEnabled(m_curRow, strErrerMsg) <> 0 Then Exit Try

                        ' The click handler is called directly with Nothing as its EventArgs.
                        If mnuRowIns.Enabled Then mnuRowIns_Click(mnuRowIns, Nothing)
                    End If
                Case Keys.U
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrerMsg) <> 0 Then Exit Try

                        If mnuRowUp.Enabled Then mnuRowUp_Click(mnuRowUp, Nothing)
                    End If
                Case Keys.D
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrerMsg) <> 0 Then Exit Try

                        If mnuRowDown.Enabled Then mnuRowDown_Click(mnuRowUp, Nothing)
                    End If

            End Select

        Catch ex As Exception
            ' The StackTrace is built inside the Catch block, so frame 0 is this method. The
            ' message names this class and method, not the frame that threw the exception.
            Dim st = New StackTrace()                               '例外発生場所の情報を取得するための機能
            Dim sf = st.GetFrame(0)                                 '例外発生場所の情報を取得するための機能
            strErrerMsg = ex.Message + vbCrLf + vbCrLf + _
                          sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                          sf.GetMethod.Name
        Finally
            ' The error is reported here in Finally, so every Exit Try path also reaches it.
            If strErrerMsg <> "" Then
                MessageBox.Show(strErrerMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' True tells the caller that the key was consumed by navigation or a shortcut.
        Return e.Handled
    End Function

    ''*------------------------------------------------------------------------------
    ''*  処理概要　説明表示　現在のコントロールにフォーカスが移った際に表示
    ''*
    ''*  入力:なし
    ''*  出力:なし
    ''*  備考:なし
    ''*------------------------------------------------------------------------------
    Private Sub ShowSetumei(PI_CtrlName As String, Optional PI_Row As Integer = -1, Optional PI_Col As Integer = -1)
        ' The label is cleared first, so a name or grid field with no matching Case leaves the
        ' help area blank.
        lblSetumei.Text = ""

        ' Controls are matched by their Name string, so the checks run in order and the first
        ' matching Case wins.
        Select Case PI_CtrlName

            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"

            Case txtJyuNo.Name
                lblSetumei.Text = "【受注No】新規時のみ入力可能です。受注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"

            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先コード】新規時のみ必須項目です。伝票登録後の変更はできません"

            ' Several related controls share one message, for example both customer name boxes.
            Case txtTokskNm1.Name, txtTokskNm2.Name
                lblSetumei.Text = "【得意先名１～２】得意先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"

            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"

            Case chkKeijoFl.Name
                lblSetumei.Text = "【売上計上】チェックONで売上として計上されます"

            Case txtDenYmd.Name
                lblSetumei.Text = "【売上日】必須項目です"

            Case txtSimeYmd.Name
                lblSetumei.Text = "【請求締日】売上日に応じて自動設定されます。必須項目です"

            Case txtHaitYmd.Name
                lblSetumei.Text = "【出庫日】売上日以降の日付のみ入力可能です"

            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"

            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前を入力します"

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

            Case txtTokskTno.Name
                lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"

            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"

            Case btnShipVia.Name
                lblSetumei.Text = "【Ship Via】海外取引先の場合の運送方法を入力します"

            Case cboVesselNameTitle.Name
                lblSetumei.Text = "【船名等タイトル】見積書等の出力時はここで選んだ文言が印字されます"

            Case btnVessel.Name
                lblSetumei.Text = "【船名等】海外取引先の場合の運送時の船便名等を入力します"

            Case cboTuka.Name
                lblSetumei.Text = "【通貨】海外取引先の場合の決済通貨を選択します"

            Case txtRate.Name
                lblSetumei.Text = "【レート】選択した通貨の売上月のレートが自動設定されます"

            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"

            Case txtTekiNm1.Name, txtTekiNm2.Name
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます。納品書の備考欄に印字されます。"
                lblSetumei.Text &= vbCrLf & "  海外の得意先の場合、海外文書の「Terms」に入力内容が出力されます"

            Case pnlGenkakeFl.Name
                lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります"

            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"

            Case txtZeiSum.Name
                lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"

            Case txtNebiki.Name
                lblSetumei.Text = "【値引き】伝票合計額に対しての値引きを入力できます。"
                lblSetumei.Text &= vbCrLf & "  外貨の場合は使用できません"

                '********************************************************************************
            Case btnF5.Name
                ' The help text for function-key buttons is keyed by button name, not by the key
                ' that was pressed.
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。" & _
                                  "最終的にこのボタンを押さない限り、システムには反映されません"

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

            ' Any name not listed above is treated as a grid cell. The row and column are
            ' converted to a field id, which is why the inner Select compares against fldId values
            ' and not against raw column numbers.
            Case Else
                Dim intCol As Integer
                Dim intFirstRow As Integer
                Call GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intCol, intFirstRow)
                Select Case intCol
                    Case fldId.DelChk
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case fldId.JYU_NO
                        lblSetumei.Text = "【(明細)受注No＆受注行No】明細ごとに異なる受注伝票からのリレー入力を行う場合に入力します。F4(space)=受注明細検索画面"
                    Case fldId.DENKU_RM
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case fldId.HIN_CD
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    Case fldId.HIN_NM1
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
                    Case fldId.KIKAKU
                        lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品コード入力時にマスタの" & gstrKIKAKU_TITLE & "が自動設定されます"
                    Case fldId.SOUKO_CD, fldId.SOUKO_RM
                        ' The warehouse help appears only when gunyUSE_SOUKO is Ari. Otherwise the
                        ' label stays blank from the first line.
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。 F4=倉庫別在庫一覧、space=倉庫参照"
                        End If
                    Case fldId.LOT_NO
                        lblSetumei.Text = "【LOTNo】ロット管理商品の場合に入力します。F4(space)=ﾛｯﾄ別在庫一覧、F3=ﾛｯﾄ別在庫一覧（在庫数量0以下の過去履歴用）"
                    Case fldId.LOT_RENBAN
                        lblSetumei.Text = "【LOT連番】LOTNo入力時に自動表示されます"
                    Case fldId.SELL_BY_YMD
                        lblSetumei.Text = "【賞味期限】LOTNo入力時に自動表示されます"
                    Case fldId.IRI_SUR
                        ' The same rule applies here: the case-count help depends on
                        ' gunyUSE_IRISU_CASE being Ari.
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます"
                        End If
                    Case fldId.CASE_SUR
                        lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます。単価区分が「Ｃ」の場合は金額がケース数に応じて計算されます"
                    Case fldId.G_TANKA_FL
                        lblSetumei.Text = "【原単価区分】P=数量×単価、K=重量×単価のいずれかを指定できます。この指定に応じて売上金額が自動計算されます"
                    Case fldId.TANKA_FL
                        lblSetumei.Text = "【単価区分】P=数量×単価、C=ケース×単価、K=重量×単価のいずれかを指定できます。この指定に応じて売上金額が自動計算されます"
                    Case fldId.JUR
                        lblSetumei.Text = "【売上重量】単価区分または原単価区分が「Ｋ」の場合は金額および原価が重量に応じて計算されます"
                    Case fldId.JUR_TANI_NM
                        lblSetumei.Text = "【重量単位】商品コード入力時にマスタの重量単位が自動表示されます"
                    Case fldId.SUR
                        lblSetumei.Text = "【売上数量】単価区分または原単価区分が「Ｐ」の場合は金額および原価が数量に応じて計算されます"
                    Case fldId.TANI_NM
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"
                    Case fldId.GENTANKA
                        lblSetumei.Text = "【売上原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"
                    Case fldId.GEN_ZEIOFF_MOTO
                        lblSetumei.Text = "【売上原価】自動的に計算されますので基本的には入力不要です"
                    Case fldId.TANKA
                        lblSetumei.Text = "【売上単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価履歴、F4(space)=売上単価計算"
                        ' For customers whose GAIKOKU_FL is Soto, a second line is appended to the
                        ' unit price help.
                        If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は入力できません。「外貨単価×レート」が表示されます"
                        End If
                    Case fldId.KIN
                        lblSetumei.Text = "【売上金額】自動的に計算されますので基本的には入力不要です"
                        If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は入力できません。「外貨金額×レート」が表示されます"
                        End If
                    Case fldId.GAI_TANKA
                        lblSetumei.Text = "【外貨単価】外貨の場合に登録済みの通貨別単価が自動設定されます。得意先別単価が登録されている場合は得意先別単価が優先されます。通貨がJPYの場合は入力できません。F3=売上単価履歴、F4(space)=売上単価計算"
                    Case fldId.GAI_KIN
                        lblSetumei.Text = "【外貨金額】外貨単価をもとに自動的に計算されます。通貨がJPYの場合は入力できません"
                    Case fldId.BIKOU
                        lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します"
                    Case fldId.BIKOU2
                        lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します"
                    Case fldId.CHECK_MK
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    Case fldId.UGSF_FL
                        lblSetumei.Text = "【売上原価再計算不要フラグ】チェックＯＮの場合、当該明細行は売上原価再計算の対象外となります。"
                    Case fldId.KAZEI_RM
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"
                    Case fldId.GEN_ZEIOFF_Haifugo
                        lblSetumei.Text = "【配賦後原価】売上金額と配賦金額の合計です"
                    Case fldId.HAIFU_KIN
                        lblSetumei.Text = "【配賦金額】輸出入経費入力から配賦された金額の合計です"
                End Select

                ' This runs after the Select. Help for the weight columns is blanked when
                ' g_Settei.Hyoji_ItemValue(12) is False, and help for the cost columns when
                ' Hyoji_ItemValue(9) is False, whatever text was set above.
                If intCol = fldId.JUR OrElse _
               intCol = fldId.JUR_TANI_NM Then
                    lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(12), "", lblSetumei.Text)

                ElseIf intCol = fldId.GENTANKA OrElse _
               intCol = fldId.GEN_ZEIOFF_MOTO Then
                    lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(9), "", lblSetumei.Text)
                End If
        End Select
    End Sub

    Private Sub SubModeAdd_1()
        Const THIS_METHOD_NAME = C_MODULE_NAME & ".SubModeAdd_1"

        ' This stays empty on success. FK01_GetSaiban writes its own failure text here, and the
        ' Finally block shows it.
        Dim strErrerMsg As String = ""
        Dim NewDenNo As String = ""
        ' This is the control that should get focus once the form is shown. It stays Nothing when
        ' numbering fails, which sends the Finally block down the fallback focus path.
        Dim ctlSetFocus As Control = Nothing

        ' A non-zero result from FK01_GetSaiban aborts before any state is reset. The form keeps
        ' its previous contents, and Finally still shows it and reports the error.
        Try

            '採番処理
            If FK01_GetSaiban(False, "5", m_KjnDate.DefaultDenYmd, _
                              m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strErrerMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                '採番に失敗した場合、処理を中止する
                Exit Try
            End If

            ' With the Nyuryoku numbering method, the slip number is left blank for the user to
            ' type, so focus goes to txtDenNo.
            If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                NewDenNo = ""
                ctlSetFocus = txtDenNo
            Else
                ' Otherwise the number just obtained is displayed. Focus goes to txtJyuNo when
                ' that box is a tab stop, and to txtTokskCd when it is not.
                NewDenNo = CStr(m_Saiban.DEN_NO)
                If txtJyuNo.TabStop = True Then
                    ctlSetFocus = txtJyuNo
                Else
                    ctlSetFocus = txtTokskCd
                End If
            End If

            ' Header state is reset here, before SubChangeMode runs. Modified is cleared after
            ' each assignment so these programmatic values read as unedited.
            m_Target.Initialize()
            txtDenNo.Text = NewDenNo : txtDenNo.Modified = False
            txtJyuNo.Text = "" : txtJyuNo.Modified = False
            txtTokskCd.Text = "" : txtTokskCd.Modified = False
            m_Toksk.Initialize()
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize()
            m_sKaisyuCd = ""

            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""


            ' Each new slip starts with the SeiqSoto tax processing setting.
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

            ' The mode change comes last, after the fields and cached customer data have been
            ' cleared.
            SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            Dim st = New StackTrace()                               '例外発生場所の情報を取得するための機能
            Dim sf = st.GetFrame(0)                                 '例外発生場所の情報を取得するための機能
            strErrerMsg = ex.Message + vbCrLf + vbCrLf + _
                          sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                          sf.GetMethod.Name
        Finally
            ' The inner Try swallows errors from showing or focusing the form, so a failure there
            ' cannot stop the error message below from appearing.
            Try
                'SubChangeModeの削除によりMe.Show()を追加(伝票参照からの遷移時にアクティブになるように)
                Me.Show()
                ' Focus goes to the chosen control only if it is enabled. Otherwise
                ' SetFocusToNextControl picks the next control, starting from pnlKey.
                If ctlSetFocus Is Nothing = False AndAlso ctlSetFocus.Enabled = True Then
                    ctlSetFocus.Focus()
                Else

                    Call SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ' The local reference is released once focus has been handled.
                ctlSetFocus = Nothing

            Catch ex As Exception

            End Try

            ' Any numbering or reset error is shown only after the form is visible.
            If strErrerMsg <> "" Then
                MessageBox.Show(strErrerMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


End Class
