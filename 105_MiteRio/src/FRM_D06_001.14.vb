' Handles keyboard navigation in the detail grid, sets the help text for the focused item, and
' prepares the screen for entering a new slip. FncItiranKeyDown receives keys from the grid's cell
' editors. It moves the active cell through SearchNextCell, HideEditor, SetActiveCell and
' ShowEditor, always in that order, and maps Ctrl+I, Ctrl+U and Ctrl+D to the row menu handlers.
' ShowSetumei picks a description by control name, or otherwise by the grid field at the given
' cell, and writes it into lblSetumei. SubModeAdd_1 gets a slip number from FK01_GetSaiban, resets
' the header fields and customer state, switches mode, then shows the form and sets focus. The
' methods share m_curRow, m_curCol, m_SpdInfo, m_Saiban and m_Toksk, and each collects its error
' text into one string that a Finally block shows in a message box.
Option Strict On

Imports FarPoint.Win
Imports FarPoint.Win.Spread                     '2019/11/14 Add Spread Addin
Imports FarPoint.Win.Spread.CellType            '2017/02/15 作業中
Imports GrapeCity.Win.Editors                   '2016/04/05 Grape
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.ButtonEdits               '2018/01/26 GCBtn
Imports MiteRio.FKCom.FK_SMKN
Imports DOIG_PRG_DEFINE
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Rebar

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '*************************************************************
    '機能：条件一覧系キーイベント処理
    '戻値：処理済フラグ（True:処理済、False:未処理）
    '*************************************************************
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        ' Receive the target cell from SearchNextCell. Each branch compares them with m_curRow and
        ' m_curCol, and when they are equal no move happened, so the key is left unhandled.
        Dim intNextCurRow As Integer
        Dim intNextCurCol As Integer

        ' strMsg is passed to ChangeMenuEnabled and is also set by the Catch block. Whatever
        ' non-empty text it holds when Finally runs is shown to the user.
        Dim strMsg As String = ""
        ' Exit Try is the early exit used throughout. Finally still runs and the method still
        ' returns e.Handled, so leaving before e.Handled = True returns False and lets the key
        ' reach its default handling.
        Try

            'IMEオープン中は処理抜ける
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            'キーコードごとの処理
            Select Case e.KeyCode

                '2019/04/09 Add
                Case Keys.Return
                    ' Only a plain Enter with no modifier is taken. CellUpdateFromEditor runs
                    ' before the search and before the editor is hidden, while the current cell is
                    ' still active. Unlike the arrow keys, this path searches with
                    ' NextEditableNoSkip and passes True as the fourth ShowEditor argument.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        Call CellUpdateFromEditor(Nothing)
                        'IMEがオープン中でもエンター受け付ける

                        '次フォーカスセル検索
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, intNextCurRow, intNextCurCol)

                        '現在行は処理スルー
                        If intNextCurRow = m_curRow AndAlso intNextCurCol = m_curCol Then Exit Try

                        'キー入力情報破棄
                        e.Handled = True

                        'ｴﾃﾞｨﾀ非表示
                        HideEditor(True)

                        'アクティブセル変更
                        spd1_Main.SetActiveCell(intNextCurRow, intNextCurCol)

                        'エディタ表示
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ☆
                        ShowEditor(intNextCurRow, intNextCurCol, True, True)
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ★
                    End If

                '上
                Case Keys.Up

                    ' Row 0 is rejected before any search, so Up on the first row is passed on
                    ' unhandled. If the search returns the current cell, for example when nothing
                    ' above can take focus, the key is also passed on.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最上行時は処理スルー
                        If m_curRow = 0 Then Exit Try

                        '次フォーカスセル検索
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, intNextCurRow, intNextCurCol)

                        '現在行は処理スルー
                        If intNextCurRow = m_curRow AndAlso intNextCurCol = m_curCol Then Exit Try

                        'キー入力情報破棄
                        e.Handled = True

                        'ｴﾃﾞｨﾀ非表示
                        HideEditor(True)

                        'アクティブセル変更
                        spd1_Main.SetActiveCell(intNextCurRow, intNextCurCol)

                        'エディタ表示
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ☆
                        ShowEditor(intNextCurRow, intNextCurCol, True, False)
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ★
                    End If

                '下
                Case Keys.Down

                    ' The last row is RowCount - 1. With 10 rows, Down on row 9 exits here and the
                    ' key goes to default handling.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最下行時は処理スルー
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                        '次フォーカスセル検索
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, intNextCurRow, intNextCurCol)

                        '現在行は処理スルー
                        If intNextCurRow = m_curRow AndAlso intNextCurCol = m_curCol Then Exit Try

                        'キー入力情報破棄
                        e.Handled = True

                        'ｴﾃﾞｨﾀ非表示
                        HideEditor(True)

                        'アクティブセル変更
                        spd1_Main.SetActiveCell(intNextCurRow, intNextCurCol)

                        'エディタ表示
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ☆
                        ShowEditor(intNextCurRow, intNextCurCol, True, False)
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ★
                    End If

                '左
                Case Keys.Left
                    ' Column 0 is rejected first. For text and number editors, the checks below
                    ' move only when the caret is at the very start, so Left inside existing text
                    ' moves the caret instead of the cell.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最左端列時は処理スルー
                        If m_curCol = 0 Then Exit Try

                        'TextBoxの先頭時は、前列へ移動
                        '2019/11/14 Mod Spread Addin DECに対応
                        If TypeOf sender Is GcTextBox Then
                            ' A read-only box always falls through to the move, whatever the caret
                            ' position. Caret at 0 with nothing selected also falls through. Any
                            ' other state leaves e.Handled False, e.g. "ABC" with the caret at 2
                            ' just moves the caret, while the caret at 0 moves to the previous
                            ' column.
                            With CType(sender, GcTextBox)
                                If .ReadOnly = True Then

                                ElseIf .SelectionStart = 0 And .SelectionLength = 0 Then

                                Else
                                    Exit Try
                                End If
                            End With

                        ElseIf TypeOf sender Is GcNumber Then
                            ' Same caret rule for numeric editors, using the control's
                            ' SelectionStart and SelectionLength.
                            With CType(sender, GcNumber)

                                If .ReadOnly = True Then

                                ElseIf .SelectionStart = 0 And .SelectionLength = 0 Then

                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        '次フォーカスセル検索
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, intNextCurRow, intNextCurCol)

                        '現在行は処理スルー
                        If intNextCurRow = m_curRow AndAlso intNextCurCol = m_curCol Then Exit Try

                        'キー入力情報破棄
                        e.Handled = True

                        'ｴﾃﾞｨﾀ非表示
                        HideEditor(True)

                        'アクティブセル変更
                        spd1_Main.SetActiveCell(intNextCurRow, intNextCurCol)

                        'エディタ表示
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ☆
                        ShowEditor(intNextCurRow, intNextCurCol, True, False)
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ★
                    End If

                '右
                Case Keys.Right
                    ' The rightmost column is taken from m_SpdInfo.ColCnt_Dsp - 1, the displayed
                    ' column count, not from the grid's own column count.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最右端列時は処理スルー
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        '末尾時は、次列へ移動（改行キーで入力中の場合、条件を保持するためここで対応）
                        '2019/11/14 Mod Spread Addin DECに対応
                        If TypeOf sender Is GcTextBox Then
                            ' At the end means SelectionStart equals Text.Length with no
                            ' selection. For "ABC" the caret must be at 3, and a caret at 1 lets
                            ' the textbox move the caret and keeps the cell.
                            With CType(sender, GcTextBox)
                                If .ReadOnly = True Then

                                ElseIf .SelectionStart = .Text.Length And .SelectionLength = 0 Then

                                Else
                                    Exit Try
                                End If
                            End With

                        ElseIf TypeOf sender Is GcNumber Then
                            ' The numeric editor uses the same end-of-text test as the textbox.
                            With CType(sender, GcNumber)
                                If .ReadOnly = True Then

                                ElseIf .SelectionStart = .Text.Length And .SelectionLength = 0 Then

                                Else
                                    Exit Try
                                End If
                            End With

                        ElseIf TypeOf sender Is GcComboBox Then
                            ' Only the combo named cboEditor_Bikou gets the caret check. Any other
                            ' GcComboBox editor moves right regardless of its caret.
                            With CType(sender, GcComboBox)
                                If .Name = "cboEditor_Bikou" Then
                                    If .ReadOnly = True Then

                                    ElseIf .SelectionStart = .Text.Length And .SelectionLength = 0 Then

                                    Else
                                        Exit Try
                                    End If
                                End If
                            End With
                        End If

                        '次フォーカスセル検索
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, intNextCurRow, intNextCurCol)

                        '現在行は処理スルー
                        If intNextCurRow = m_curRow AndAlso intNextCurCol = m_curCol Then Exit Try

                        'キー入力情報破棄
                        e.Handled = True

                        'ｴﾃﾞｨﾀ非表示
                        HideEditor(True)

                        'アクティブセル変更
                        spd1_Main.SetActiveCell(intNextCurRow, intNextCurCol)

                        'エディタ表示
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ☆
                        ShowEditor(intNextCurRow, intNextCurCol, True, False)
                        '2018/12/28 Mod ﾘｯﾁｾﾙ対応 ★
                    End If

                '2019/04/09 Add(S)
                '行挿入
                Case Keys.I
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        'キー入力情報破棄
                        e.Handled = True

                        If ChangeMenuEnabled(m_curRow, strMsg) <> 0 Then Exit Try
                        If mnuRowIns.Enabled = True Then
                            '行挿入処理をコール
                            mnuRowIns_Click(mnuRowIns, Nothing)
                        End If
                    End If

                '上行へ移動
                Case Keys.U
                    ' Same sequence for Ctrl+U: the key is consumed first, then ChangeMenuEnabled
                    ' is called for m_curRow, and the mnuRowUp.Enabled state gates the call.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        'キー入力情報破棄
                        e.Handled = True

                        If ChangeMenuEnabled(m_curRow, strMsg) <> 0 Then Exit Try
                        If mnuRowUp.Enabled = True Then
                            '上行へ移動処理をコール
                            mnuRowUp_Click(mnuRowUp, Nothing)
                        End If
                    End If

                '下行へ移動
                Case Keys.D
                    ' Same sequence for Ctrl+D, gated by mnuRowDown.Enabled after
                    ' ChangeMenuEnabled returns zero.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        'キー入力情報破棄
                        e.Handled = True

                        If ChangeMenuEnabled(m_curRow, strMsg) <> 0 Then Exit Try
                        If mnuRowDown.Enabled = True Then
                            '下行へ移動処理をコール
                            mnuRowDown_Click(mnuRowUp, Nothing)
                        End If
                    End If
                    '2019/04/09 Add(E)
            End Select

        Catch ex As Exception
            ' The error text is built from the exception message plus the declaring type and
            ' method name of stack frame 0, which is this method's own frame.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                & sf.GetMethod().Name
        Finally
            ' The message box uses C_GAMEN_NAME as its caption. It also shows any text
            ' ChangeMenuEnabled left in strMsg, not just exceptions.
            If strMsg <> "" Then
                MessageBox.Show(
                        strMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            End If
        End Try
        ' The return value tells the caller whether the key was consumed. This method sets it only
        ' after a successful cell move or a matched Ctrl shortcut.
        Return e.Handled
    End Function

    '*************************************************************
    '機能：説明表示
    '戻値：なし
    '*************************************************************
    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                            Optional ByVal PI_Row As Integer = -1,
                            Optional ByVal PI_Col As Integer = -1)

        ' Cleared first, so a control name or grid field with no matching case leaves the label
        ' empty rather than showing the previous text.
        lblSetumei.Text = ""

        ' Matching is by the Name string of each control. If two cases matched the same name, only
        ' the first would apply.
        Select Case PI_CtrlName
            Case txtJyuNo.Name      '受注No
                lblSetumei.Text = "【受注No】採番方法が「手入力」の場合は新規時は入力必須です。" &
                                    "「手入力」以外は新規時は自動採番されます。" &
                                    "修正・削除時は対象の受注Noを入力します"
            Case txtMitNo.Name      '見積No
                lblSetumei.Text = "【見積No】新規時のみ入力可能です。" &
                                    "見積伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"
            Case txtTokskCd.Name    '得意先コード
                lblSetumei.Text = "【得意先コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            ' Several controls share one description by listing their names in a single Case.
            Case txtTokskNm1.Name, txtTokskNm2.Name     '得意先名
                lblSetumei.Text = "【得意先名１～２】得意先コード入力時にマスタの内容で自動設定されます。" &
                                    "伝票削除時以外は訂正入力も可能です"
            Case cboTaxProcFl.Name      '税処理区分
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"
            Case txtDenYmd.Name         '受注日
                lblSetumei.Text = "【受注日】必須項目です"
            Case txtNoukiYmd.Name       '納期
                '2019/11/14 Mod Spread Addin スーパーコンボに対応
                lblSetumei.Text = "【納期】受注日以降の日付のみ入力可能です。必須項目です"
            Case txtTanCd.Name          '担当者
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtGotantou.Name       '先方担当者
                lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前を入力します"
            Case txtNounyuCd.Name       '納入先コード
                lblSetumei.Text = "【納入先コード】任意項目です"
            Case txtNounyuNm1.Name, txtNounyuNm2.Name '納入先名１～２
                lblSetumei.Text = "【納入先名１～２】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtPostNo.Name         '納入先〒
                lblSetumei.Text = "【納入先〒】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtAdr1.Name, txtAdr2.Name, txtAdr3.Name, txtAdr4.Name '納入先住所
                lblSetumei.Text = "【納入先住所】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtTelNo.Name          '納入先TEL
                lblSetumei.Text = "【納入先TEL】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtFaxNo.Name          '納入先FAX
                lblSetumei.Text = "【納入先FAX】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtNounyuGotantou.Name '納入先ご担当者名
                lblSetumei.Text = "【納入先ご担当者名】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtTikuCd.Name         '地区
                lblSetumei.Text = "【地区】新規時は運用設定により得意先の地区が初期設定されます"
            Case txtTokskTno.Name       '先方注文No
                lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"
            Case txtKenmei.Name         '件名
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"
            Case btnShipVia.Name        'Ship Via
                lblSetumei.Text = "【Ship Via】海外取引先の場合の運送方法を入力します"
            Case cboVesselNameTitle.Name '船名等タイトル
                lblSetumei.Text = "【船名等タイトル】受注海外文書等の出力時はここで選んだ文言が印字されます"
            Case btnVessel.Name         '船名等
                lblSetumei.Text = "【船名等】海外取引先の場合の運送時の船便名等を入力します"
            Case cboTuka.Name           '通貨
                lblSetumei.Text = "【通貨】海外取引先の場合の決済通貨を選択します"
            Case txtRate.Name           'レート
                lblSetumei.Text = "【レート】選択した通貨の受注月のレートが自動設定されます"
            Case txtTekiCd.Name         '摘要コード
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm1.Name, txtTekiNm2.Name       '摘要名
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます。" &
                                    "出荷伝票の備考欄に印字されます。"
                ' The extra note for overseas customers is appended on a new line after the base
                ' text.
                lblSetumei.Text &= vbCrLf & "  海外の得意先の場合、海外文書の「Terms」に入力内容が出力されます"
            Case pnlGenkakeFl.Name      '現掛区分
                lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります"
            Case btnMemo.Name           'メモ
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case lblFilePath.Name       'ファイルパス
                lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（得意先からの注文書など）のパスです。参照ボタンから指定できます"
            Case btnFileSansyo.Name     'ファイル 参照
                lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します"
            Case btnFileClear.Name      'ファイル クリア
                lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします"
            Case chkDenchoUpload.Name   '電帳(アップロード)
                ' The text names the file types and the Azure storage upload that the checkbox
                ' controls.
                lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします"
            Case chkSokuden_Jyu.Name    '即時発行チェック
                lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に各種帳票の即時発行を行います"
            Case chkSokuden_GaiJyu.Name '即時発行チェック(海外)
                lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に各種帳票の即時発行を行います"
            Case txtZeiSum.Name         '内/外税計
                lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"
            Case txtNebiki.Name         '値引き
                lblSetumei.Text = "【値引き】伝票合計額に対しての値引きを入力できます。"
                lblSetumei.Text &= vbCrLf & "  外貨の場合は使用できません"
            Case btnF5.Name             '更新
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。" &
                                    "最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name             '取消
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name             '新規
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name             '修正
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name             '削除
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name            '複写
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            Case btnF11.Name            '明細拡大
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"
            Case btnF12.Name            '終了
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            ' Any name that is not a header control is treated as a grid cell. PI_Row and PI_Col
            ' are -1 when the caller omits them, and GetSpdFldIdx turns the row and column into a
            ' field id in intColType.
            Case Else
                Dim intColType As Integer
                ' intColType has no initializer and starts at 0 until GetSpdFldIdx sets it.
                Dim intColIdx As Integer = 0
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intColType, intColIdx)

                Select Case intColType
                    Case fldId.DelChk         '行削除
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case fldId.DENKU_RM      '伝区
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case fldId.SYUKKA_RM   '出荷区分
                        lblSetumei.Text = "【出荷区分】受注数に対する売上数の割合を、未納/一部/完納 として表示されます"
                    Case fldId.HIN_CD       '商品コード
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    Case fldId.HIN_NM1      '品名
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
                    Case fldId.KIKAKU    '規格
                        ' The title is read from FK01.gstrKIKAKU_TITLE in both places, so the
                        ' label wording follows that setting.
                        lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE &
                                            "】商品コード入力時にマスタの" & FK01.gstrKIKAKU_TITLE & "が自動設定されます"
                    Case fldId.SOUKO_CD,
                         fldId.SOUKO_RM    '倉庫
                        ' The warehouse help appears only when gunyUSE_SOUKO equals Ari. Otherwise
                        ' the label stays empty from the clear at the top.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。 " &
                                                "F4=倉庫別在庫一覧、space=倉庫参照"
                        End If
                    Case fldId.LOT_NO       'LOTNo
                        lblSetumei.Text = "【LOTNo】ロット管理商品の場合に入力します。" &
                                          "F4(space)=ﾛｯﾄ別在庫一覧、F3=ﾛｯﾄ別在庫一覧（在庫数量0以下の過去履歴用）"
                    Case fldId.LOT_RENBAN    'LOT連番
                        lblSetumei.Text = "【LOT連番】LOTNo入力時に自動表示されます"
                    Case fldId.NOUKI_YMD       '明細納期
                        lblSetumei.Text = "【明細納期】ヘッダの納期が自動設定されますので、明細ごとに納期が異なる場合のみ訂正入力して下さい"
                    Case fldId.SELL_BY_YMD     '賞味期限
                        lblSetumei.Text = "【賞味期限】LOTNo入力時に自動表示されます"
                    Case fldId.IRI_SUR     '入数
                        ' Pack quantity help appears only when gunyUSE_IRISU_CASE equals Ari, and
                        ' is otherwise left empty.
                        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます"
                        End If
                    Case fldId.CASE_SUR      'ケース数
                        lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます。" &
                                            "単価区分が「Ｃ」の場合は金額がケース数に応じて計算されます"
                    Case fldId.G_TANKA_FL      '原単価区分
                        lblSetumei.Text = "【原単価区分】P=数量×単価、K=重量×単価のいずれかを指定できます。" &
                                            "この指定に応じて受注金額が自動計算されます"
                    Case fldId.TANKA_FL     '単価区分
                        lblSetumei.Text = "【単価区分】P=数量×単価、C=ケース×単価、K=重量×単価のいずれかを指定できます。" &
                                            "この指定に応じて受注金額が自動計算されます"
                    Case fldId.JUR    '受注重量
                        lblSetumei.Text = "【受注重量】単価区分または原単価区分が「Ｋ」の場合は金額および原価が重量に応じて計算されます"
                    Case fldId.JUR_TANI_NM   '重量単位
                        lblSetumei.Text = "【重量単位】商品コード入力時にマスタの重量単位が自動表示されます"
                    Case fldId.SUR   '受注数量
                        lblSetumei.Text = "【受注数量】単価区分または原単価区分が「Ｐ」の場合は金額および原価が数量に応じて計算されます"
                    Case fldId.TANI_NM  '単位
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"
                    Case fldId.GENTANKA      '受注原単価
                        lblSetumei.Text = "【受注原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"
                    Case fldId.GEN_ZEIOFF       '受注原価
                        lblSetumei.Text = "【受注原価】自動的に計算されますので基本的には入力不要です"
                    Case fldId.TANKA       '受注単価
                        lblSetumei.Text = "【受注単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。" &
                                            "F3=売上単価履歴、F4(space)=売上単価計算"
                        ' The foreign-currency note is added only when the current customer's
                        ' GAIKOKU_FL equals Soto.
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は使用できません"
                        End If
                    Case fldId.KIN     '受注金額
                        lblSetumei.Text = "【受注金額】自動的に計算されますので基本的には入力不要です"
                        ' For GAIKOKU_FL equal to Soto, the amount help gets a second line about
                        ' the displayed foreign amount times rate.
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は入力できません。「外貨金額×レート」が表示されます"
                        End If
                    Case fldId.GAI_TANKA  '外貨単価
                        lblSetumei.Text = "【外貨単価】外貨の場合に登録済みの通貨別単価が自動設定されます。" &
                                            "得意先別単価が登録されている場合は得意先別単価が優先されます。" &
                                            "通貨がJPYの場合は入力できません。" &
                                            "F3=売上単価履歴、F4(space)=売上単価計算"
                    Case fldId.GAI_KIN    '外貨金額
                        lblSetumei.Text = "【外貨金額】外貨単価をもとに自動的に計算されます。通貨がJPYの場合は入力できません"

                    Case fldId.BIKOU      '備考１
                        lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します。"
                    Case fldId.BIKOU2      '備考２
                        lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します。"
                    Case fldId.SIRSK_CD      '仕入先
                        lblSetumei.Text = "【仕入先】この明細の商品の仕入先を入力します。" &
                                          "仕入先を入力することで同時発注処理の対象になります"
                    Case fldId.CHECK_MK    'チェックマーク
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    Case fldId.KAZEI_RM   '課税区分
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの受注用課税区分が自動設定されます"
                End Select

                ' This second pass runs after the text is chosen and blanks it for fields whose
                ' display setting is off. For example, NOUKI_YMD with Hyoji_ItemValue(9) False
                ' ends with an empty label, and GENTANKA and GEN_ZEIOFF both follow index 11.
                Select Case intColType
                    Case fldId.NOUKI_YMD                       '納期、表示設定
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(9), lblSetumei.Text, "")
                    Case fldId.SELL_BY_YMD             '賞味期限、表示設定
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(10), lblSetumei.Text, "")
                    Case fldId.GENTANKA, fldId.GEN_ZEIOFF        '原単価、原価、表示設定
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(11), lblSetumei.Text, "")
                    Case fldId.JUR, fldId.JUR_TANI_NM             '受注重量、重量単位、表示設定
                        lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(14), lblSetumei.Text, "")
                End Select
        End Select

    End Sub

    '*************************************************************
    '機能：伝票追加処理（新規伝票入力指定）
    '戻値：なし
    '*************************************************************
    Private Sub SubModeAdd_1()

        ' Holds the message from FK01_GetSaiban or from the Catch block, and is shown only at the
        ' very end.
        Dim strMSGGID As String = ""

        Dim strDenNo As String = ""
        ' Chosen by numbering method below and used in Finally. It stays Nothing if numbering
        ' fails.
        Dim objFocusCtrl As Control = Nothing

        ' A non-zero result from FK01_GetSaiban leaves through Exit Sub inside the Try, so Finally
        ' still runs. The form is shown, focus goes through SetFocusToNextControl because
        ' objFocusCtrl is Nothing, and any message is displayed.
        Try
            '採番処理
            If FK01.FK01_GetSaiban(False,
                                   "4",
                                   m_KjnDate.StartUpSysYmd,
                                   m_Saiban.SAIBANHOU,
                                   m_Saiban.DATA_NO,
                                   m_Saiban.DEN_NO,
                                   strMSGGID,
                                   m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then Exit Sub

            ' With manual numbering the number is left blank and focus goes to txtJyuNo for
            ' typing. Otherwise the number is pre-filled and focus skips to txtMitNo. For example,
            ' DEN_NO 1234 shows "1234".
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                strDenNo = ""
                objFocusCtrl = txtJyuNo

            Else
                strDenNo = CStr(m_Saiban.DEN_NO)
                objFocusCtrl = txtMitNo

            End If

            '画面クリア
            m_Target.Initialize()

            ' Modified is reset right after each programmatic fill, so these values are not
            ' flagged as user edits.
            txtJyuNo.Text = strDenNo
            txtJyuNo.Modified = False

            txtMitNo.Text = ""
            txtMitNo.Modified = False

            txtTokskCd.Text = ""
            txtTokskCd.Modified = False
            ' The customer and related state are reset together with the cleared customer code, so
            ' no data from the previous slip stays attached to the new one.
            m_Toksk.Initialize(False)

            m_Seqsk.Initialize(False)

            ' The customer name fields are cleared to match the empty code.
            txtTokskNm1.Text = ""          '2020/12/21 Grape対応(S)
            txtTokskNm2.Text = ""          '2020/12/21 Grape対応(E)

            ' The tax processing combo is set to SeiqSoto as the default for a new slip.
            Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            ' The mode switch comes last, after all header values have been reset.
            Call SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            ' The error text is built from the exception and frame 0's type and method name, the
            ' same way as in the key handler.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSGGID = ex.Message _
                & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                & sf.GetMethod().Name

        Finally
            ' Failures while showing the form or moving focus are swallowed here, so the message
            ' box below is still reached.
            Try

                Me.Show()

                ' The chosen control gets focus only if it exists and is enabled. Otherwise focus
                ' moves to the next control, starting from pnlKey.
                If objFocusCtrl IsNot Nothing AndAlso objFocusCtrl.Enabled = True Then
                    objFocusCtrl.Focus()

                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If

                ' The reference is released once focus has been set.
                objFocusCtrl = Nothing

            Catch ex As Exception

            End Try

            ' The message is shown after the form is visible and focused, both for numbering
            ' failures and for exceptions.
            If strMSGGID <> "" Then
                MessageBox.Show(
                        strMSGGID,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
