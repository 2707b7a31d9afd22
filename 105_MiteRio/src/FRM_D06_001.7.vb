' Handles keys on the text editors that sit over cells of the detail spread spd1_Main. Keys become
' master searches, lot and stock selection boxes, copies from the band above, or are refused by a
' character filter. Each handler first works out the start row of the current band from m_curRow
' and m_SpdInfo.DanSuu, then branches on the key and on the field id held in the editor's Tag. A
' chosen record is stored in a form-level m_MeisaiInput_ field and its code is written into the
' editor with Modified set. CellUpdateFromEditor then pushes the code into the cell, and Modified
' is cleared afterwards. Keys a branch leaves unhandled go on to FncItiranKeyDown, and exceptions
' become a message box naming the handler.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Class FRM_D06_001
    Inherits FRM_COM01_001

    '*****************************
    'モジュールスコープ変数定義
    '*****************************
#Region " モジュールスコープ変数 "
    '画面名


    'スプレッドコントロール情報

    '画面起動（メニュー）時の権限区分


    '担当者マスタレイアウト（入力された担当者コードに対応する）

    '品目マスタレイアウト

    '倉庫情報マスタレイアウト

    'ロット情報レイアウト

    '仕入先マスタレイアウト

#End Region

#Region " spread参照変数 "
#End Region
#Region "文字列エディタ（コード）Events"
    ''' <summary>
    ''' Dispatches a key on the code editor by key and by the field id in its Tag. Search results
    ''' come back through FK02 shared fields such as gusrFK02_Hin and gusrFK02_Souko, and are used
    ''' only when the call returns FK02.C_OK. Any other return leaves the cell and the
    ''' m_MeisaiInput_ fields as they were, except after a failed Enter lookup on the item code,
    ''' which clears both.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

        Dim sMsg As String = ""
        Dim nRtn As Integer
        Dim nStartRow As Integer
        ' Only JigyouCd and TokskCd are ever filled in these search conditions, and which one is
        ' filled depends on gunyKNSK_INIT_URI_HIN.
        Dim initJoken As New typHinKnskInitJoken
        'キーcl変更時クリア用
        Dim strKeyDown As String = txtEditorStr_Cd.Text
        Dim bEditebleFlg As Boolean = False
        Try
            ' Rounds the current row down to the first row of its band. With DanSuu 3 and m_curRow
            ' 7, 7 Mod 3 is 1, so nStartRow is 6. Fields are then addressed as nStartRow plus the
            ' field's Dan offset, in its Retu column. A DanSuu of zero makes Mod raise, and the
            ' Catch reports that.
            nStartRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)  'スプレッドの現在の段開始行

            '必ずしもセルの編集が可能とは限らない
            With m_SpdInfo.Fld(CInt(txtEditorStr_Cd.Tag))
                ' Editability is read from the cell under the editor, using the field entry picked
                ' by the Tag. The lot, warehouse and lot-delete branches write a result back only
                ' when this is True. The item and supplier branches check the editor's ReadOnly
                ' instead.
                bEditebleFlg = GetCellState_Editable(spd1_Main, nStartRow + .Dan, .Retu)
            End With

            Select Case e.KeyCode

                ' F3 opens a master maintenance program or the lot box, not a search list.
                Case Keys.F3
                    Select Case CInt(txtEditorStr_Cd.Tag)

                        Case CInt(fldId.HIN_CD)
                            '品マスタを起動する
                            If txtEditorStr_Cd.Text.Trim <> "" AndAlso FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                                ' Reached only with a non-empty code and when FK01 allows use for
                                ' m_nKyokaKbn_HinMst. Otherwise F3 stays unhandled and falls
                                ' through to FncItiranKeyDown.
                                e.Handled = True
                                ' Starts the item master program without waiting and passes it the
                                ' trimmed code. The spread is not changed here.
                                KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                            End If

                        Case CInt(fldId.LOT_NO)  'ロット
                            ' Goes on only when the integer cell of field entry 48 in this band is
                            ' 1. For any other value, F3 on the lot field is passed on to
                            ' FncItiranKeyDown.
                            If GetCellValue_Integer(spd1_Main, nStartRow + m_SpdInfo.Fld(48).Dan, _
                                                               m_SpdInfo.Fld(48).Retu) = 1 Then

                                Dim objWork As New FK13Lot.gtypFK13SelLot

                                e.Handled = True

                                ' True as the last argument is the only difference from the
                                ' Space/F4 lot branch, which passes False.
                                nRtn = ShowLotZaikoBox(nStartRow, bEditebleFlg, objWork, True)

                                ' The box opens even on a non-editable cell. Its result is stored
                                ' only when the cell is editable and the box returned C_OK.
                                If bEditebleFlg AndAlso _
                                    nRtn = FK02.C_OK Then
                                    m_MeisaiInput_LotNo = objWork
                                    With txtEditorStr_Cd
                                        .Text = m_MeisaiInput_LotNo.LOT_NO
                                        .Modified = True
                                    End With
                                    'セル編集後にセルに編集内容を設定しスプレッド(Sheet)を更新する
                                    CellUpdateFromEditor(Nothing)
                                    ' Modified is cleared after the cell update so that a later
                                    ' Enter does not run the item or warehouse lookup again. Those
                                    ' Enter branches act only while Modified is True.
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If
                    End Select

                ' Space and F4 share one path. They differ only for the item code (single or
                ' multiple choice) and for the warehouse code when field 48 is not 1.
                Case Keys.Space, Keys.F4
                    'スペースキーは、コード検索と同様とする

                    Select Case CInt(txtEditorStr_Cd.Tag)


                        Case CInt(fldId.HIN_CD)
                            '品検索
                            '　スペースキー：ガイダンスなしで検索起動する
                            '　F4：複数選択の検索を起動する
                            If Not txtEditorStr_Cd.ReadOnly Then
                                ' A read-only editor leaves the key unhandled, so it reaches
                                ' FncItiranKeyDown.
                                e.Handled = True

                                '検索情報初期化
                                initJoken.Initialize()

                                '初期値検索条件を設定しておく
                                If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then

                                    '初期値は自分の事業所！
                                    initJoken.JigyouCd = m_Tanto.JIGYOU_CD

                                ElseIf gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then

                                    '初期値は得意先！
                                    initJoken.TokskCd = txtTokskCd.Text


                                End If

                                ' Space opens the single-choice item search and F4 the
                                ' multi-choice one. When gunyKNSK_INIT_URI_HIN matches neither
                                ' TanJigyou nor Toksk, both conditions stay as Initialize left
                                ' them.
                                If e.KeyCode = Keys.Space Then

                                    '品一覧検索先頭キー値には検索開始時点のテキスト値を渡す
                                    FK02.gusrFK02_HinCdTop = strKeyDown
                                    ' The first-key value set just above is strKeyDown, the editor
                                    ' text captured on entry before any branch changed it. The
                                    ' editor's current text is passed as the code. The literal
                                    ' arguments are the same as in the Enter-triggered search
                                    ' further down.
                                    nRtn = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True,
                                                                FK02.FK02Siyokbn.SiyoOn, initJoken.TokskCd, "", initJoken.JigyouCd, 0,
                                                                0, 0, "", 0, 0, 1,
                                                                3)

                                    ' On C_OK the chosen record is held in m_MeisaiInput_Hin and
                                    ' its code becomes the cell value. A cancel leaves both
                                    ' untouched.
                                    If nRtn = FK02.C_OK Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        ' セルにエディット内容を反映、終了
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        'セル編集後にセルに編集内容を設定しスプレッド(Sheet)を更新する
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If

                                ElseIf e.KeyCode = Keys.F4 Then

                                    '品一覧検索先頭キー値には検索開始時点のテキスト値を渡す
                                    FK02.gusrFK02_HinCdTop = strKeyDown
                                    ' The multi-choice search takes no code. Its selections come
                                    ' back in gusrFK02Multi_Hin.
                                    nRtn = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, initJoken.TokskCd, "", initJoken.JigyouCd, 0,
                                                                0, 0, "", 0,
                                                                0, 1, 3)

                                    If nRtn = FK02.C_OK Then
                                        ' Layout is suspended while rows are added. ResumeLayout
                                        ' is also called in Finally, so the layout is resumed even
                                        ' if the loop throws.
                                        spd1.SuspendLayout()
                                        'スプレッドに展開する
                                        For i As Integer = FK02.gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                            ' Walks the selections from last to first. Each one is
                                            ' written through the editor into the cell, and after
                                            ' every item except index 0 a new row is added at the
                                            ' band start. With three selections, item 2 is
                                            ' written, a row is added, item 1 is written, a row is
                                            ' added, then item 0 is written: two rows are added in
                                            ' all.
                                            m_MeisaiInput_Hin = FK02.gusrFK02Multi_Hin(i)
                                            ' セルにエディット内容を反映
                                            With txtEditorStr_Cd
                                                .Text = m_MeisaiInput_Hin.HIN_CD
                                                .Modified = True
                                            End With
                                            'セルへの反映処理
                                            CellUpdateFromEditor(Nothing)

                                            If Not i = 0 Then
                                                SpdAddNewRow(nStartRow)
                                            End If

                                        Next
                                        spd1.ResumeLayout()
                                        ' Rows are renumbered once after all insertions, not once
                                        ' per row.
                                        SpdReNumber()
                                        ' m_MeisaiInput_Hin is left holding item 0, the last one
                                        ' written.
                                        txtEditorStr_Cd.Modified = False
                                    End If

                                End If

                            End If

                        ' For the warehouse code, field 48 decides the path. When it is 1, Space
                        ' and F4 both open the warehouse search. Otherwise F4 opens the stock box
                        ' and Space opens the warehouse search without the ReadOnly check.
                        Case CInt(fldId.SOUKO_CD)   '倉庫コード

                            'スプレッドは集計行を含めカウントされていない、動的な行追加を考慮するため
                            '現在の段開始行（集計行を詰めたものとして）から取得する
                            If GetCellValue_Integer(spd1_Main, nStartRow + m_SpdInfo.Fld(48).Dan, _
                                                                m_SpdInfo.Fld(48).Retu) = 1 Then
                                ' A read-only editor leaves Space or F4 unhandled here.
                                If Not txtEditorStr_Cd.ReadOnly Then
                                    e.Handled = True

                                    '担当者に紐付く事業所コードを設定する
                                    nRtn = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True,
                                                                  FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)

                                    ' The search is limited to m_Tanto.JIGYOU_CD. The result is
                                    ' written only to an editable cell and only on C_OK.
                                    If bEditebleFlg AndAlso _
                                        nRtn = FK02.C_OK Then
                                        With m_MeisaiInput_Souko
                                            ' Initialize runs first, then only the code, name and
                                            ' Souko_JIGYOU_CD are copied, trimmed, from the search
                                            ' result.
                                            .Initialize()
                                            .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                            .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                            .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                        End With
                                        ' セルにエディット内容を反映、終了
                                        With txtEditorStr_Cd
                                            ' The editor receives the untrimmed code, while the
                                            ' stored copy above is trimmed.
                                            .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                            .Modified = True
                                        End With
                                        'セルへの反映処理
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If

                                End If
                            ElseIf e.KeyCode = Keys.F4 Then

                                ' Reached for F4 when field 48 is not 1. Unlike the branch above,
                                ' it does not check ReadOnly.
                                Dim objWork As New FK13.gtypFK13SelData

                                e.Handled = True

                                '在庫一覧を表示する
                                nRtn = ShowZaikoBox(nStartRow, bEditebleFlg, objWork)

                                ' The stock box fills objWork, which then replaces
                                ' m_MeisaiInput_Souko as a whole, not field by field.
                                If bEditebleFlg AndAlso _
                                    nRtn = FK02.C_OK Then

                                    m_MeisaiInput_Souko = objWork
                                    With txtEditorStr_Cd
                                        .Text = m_MeisaiInput_Souko.SOUKO_CD
                                        .Modified = True
                                    End With
                                    'セルへの反映処理
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If
                            Else
                                ' Reached for Space when field 48 is not 1. The key is marked
                                ' handled even on a read-only editor, but nothing is written
                                ' unless the cell is editable.
                                e.Handled = True

                                '倉庫検索
                                '担当者に紐付く事業所コードを設定する
                                nRtn = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True,
                                                              FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)
                                If bEditebleFlg AndAlso _
                                    nRtn = FK02.C_OK Then
                                    With m_MeisaiInput_Souko
                                        .Initialize()
                                        .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                        .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                        .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                    End With
                                    ' セルにエディット内容を反映、終了
                                    With txtEditorStr_Cd
                                        .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                        .Modified = True
                                    End With
                                    'セルへの反映処理
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If

                            End If
                        ' Space or F4 on the lot field opens the same box as F3, again only when
                        ' field 48 is 1, but with False as the last argument.
                        Case CInt(fldId.LOT_NO) 'ロット
                            'スプレッドは集計行を含めカウントされていない、動的な行追加を考慮するため
                            '現在の段開始行（集計行を詰めたものとして）から取得する
                            If GetCellValue_Integer(spd1_Main, nStartRow + m_SpdInfo.Fld(48).Dan, _
                                                               m_SpdInfo.Fld(48).Retu) = 1 Then

                                Dim objWork As New FK13Lot.gtypFK13SelLot

                                e.Handled = True

                                nRtn = ShowLotZaikoBox(nStartRow, bEditebleFlg, objWork, False)

                                If bEditebleFlg AndAlso _
                                    nRtn = FK02.C_OK Then
                                    'キャンセル以外でEntryへの反映は行うようにする
                                    m_MeisaiInput_LotNo = objWork
                                    With txtEditorStr_Cd
                                        .Text = m_MeisaiInput_LotNo.LOT_NO
                                        .Modified = True
                                    End With
                                    'セル編集後にセルに編集内容を設定しスプレッド(Sheet)を更新する
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If


                        Case CInt(fldId.SIRSK_CD)
                            '仕入先検索
                            '編集可能なセルにのみ有効とする
                            If Not txtEditorStr_Cd.ReadOnly Then
                                ' The supplier search is limited by m_sKnskInitJigyouCd, not the
                                ' person's own office. Its first-key value is strKeyDown.
                                e.Handled = True
                                '仕入先一覧検索先頭キー値には検索開始時点のテキスト値を渡す
                                FK02.gusrFK02_SirskCdTop = strKeyDown
                                nRtn = FK02.FK02_Search_Sirsk(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)

                                If nRtn = FK02.C_OK Then
                                    ' The supplier code is trimmed before it reaches the editor,
                                    ' unlike the item code.
                                    m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk
                                    With txtEditorStr_Cd
                                        .Text = FK02.gusrFK02_Sirsk.SIRSK_CD.Trim
                                        .Modified = True
                                    End With
                                    'セルへの反映処理
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If

                    End Select

                ' Back or Delete on the lot field is always marked handled. On an editable cell it
                ' clears the whole lot selection and empties the cell through the usual update.
                Case Keys.Back, Keys.Delete
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case CInt(fldId.LOT_NO)  'ロット
                            e.Handled = True
                            If bEditebleFlg Then
                                m_MeisaiInput_LotNo.Initialize()
                                With txtEditorStr_Cd
                                    .Text = ""
                                    .Modified = True
                                End With
                                'セル編集後にセルに編集内容を設定しスプレッド(Sheet)を更新する
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select

                ' Enter on a read-only editor goes straight on to FncItiranKeyDown.
                Case Keys.Enter
                    If Not txtEditorStr_Cd.ReadOnly Then
                        Select Case CInt(txtEditorStr_Cd.Tag)

                            Case CInt(fldId.HIN_CD)
                                '入力されたコードで品を確定する
                                If txtEditorStr_Cd.Modified AndAlso txtEditorStr_Cd.Text <> "" Then
                                    ' An edited, non-empty code is first resolved directly, with
                                    ' False as the second argument and no search conditions. On
                                    ' failure the text and m_MeisaiInput_Hin are cleared, so the
                                    ' empty-text check below opens the search list in the same
                                    ' keypress.
                                    nRtn = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False,
                                                                FK02.FK02Siyokbn.SiyoOn, "", "", "", 0,
                                                                0, 0, "", 0, 0, 0,
                                                                0)
                                    If nRtn = FK02.C_OK Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        'セルへの反映処理
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    Else
                                        txtEditorStr_Cd.Text = ""
                                        m_MeisaiInput_Hin.Initialize()
                                    End If
                                End If

                                'コードが未入力の場合は品検索を起動する
                                If txtEditorStr_Cd.Text = "" Then
                                    ' Also reached when Enter is pressed on an empty cell that was
                                    ' never modified.
                                    e.Handled = True

                                    '検索情報初期化
                                    initJoken.Initialize()

                                    '初期値検索条件を設定しておく
                                    If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then

                                        '初期値は自分の事業所！
                                        initJoken.JigyouCd = m_Tanto.JIGYOU_CD

                                    ElseIf gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then

                                        '初期値は得意先！
                                        initJoken.TokskCd = txtTokskCd.Text

                                    End If

                                    '品一覧検索先頭キー値には検索開始時点のテキスト値を渡す
                                    FK02.gusrFK02_HinCdTop = strKeyDown
                                    ' Uses the same arguments as the Space search, with the
                                    ' now-empty editor text as the code. If "ABC" was typed and
                                    ' not found, the text is cleared, but strKeyDown still passes
                                    ' "ABC" as the first key.
                                    nRtn = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True,
                                                                FK02.FK02Siyokbn.SiyoOn, initJoken.TokskCd, "", initJoken.JigyouCd, 0,
                                                                0, 0, "", 0, 0, 1,
                                                                3)

                                    ' When the direct lookup above succeeded, e.Handled is never
                                    ' set, so the Enter also reaches FncItiranKeyDown after the
                                    ' cell update.
                                    If nRtn = FK02.C_OK Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        'セルへの反映処理
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If

                            Case CInt(fldId.SOUKO_CD)   '倉庫コード
                                '入力されたコードで倉庫を確定する
                                If txtEditorStr_Cd.Modified AndAlso txtEditorStr_Cd.Text <> "" Then
                                    ' The warehouse code is trimmed and looked up with no office
                                    ' limit, unlike the Space and F4 searches. A failed lookup
                                    ' keeps the typed text and opens no list. This branch never
                                    ' sets e.Handled, so FncItiranKeyDown always receives the
                                    ' Enter.
                                    nRtn = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False,
                                                                  FK02.FK02Siyokbn.SiyoOn, "", -1)
                                    If nRtn = FK02.C_OK Then
                                        With m_MeisaiInput_Souko
                                            .Initialize()
                                            .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                            .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                            .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                        End With
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                            .Modified = True
                                        End With
                                        'セルへの反映処理
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If

                        End Select
                    End If

            End Select

            ' Every key a branch did not mark handled is passed on, including keys no branch
            ' matches.
            If Not e.Handled Then
                'UserControlのファンクションキーイベントを発生させることで行う
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' The StackTrace is built here, so frame 0 is this handler. The message therefore
            ' names the handler, not the place the exception arose.
            Dim f As New StackTrace
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                f.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                f.GetFrame(0).GetMethod.Name
        Finally

            Try
                ' Runs on every exit, so ResumeLayout is called even when SuspendLayout never ran.
                ' Its own errors are discarded so they cannot replace the first message.
                spd1.ResumeLayout()
            Catch ex As Exception
                'エラーを無視
            End Try

            ' Shown only when the Catch set a message, and only after layout has been resumed.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    'コメントテキストへの全角スペース『　』入力対応
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        '確定キー入力されてきたキーは何か？
        If e.KeyChar = "　" Then
            '入力キーをスペースキーとしてKeyPush処理を行う
            e.Handled = True
            ' The made-up event carries Space with no modifiers, so it takes the code editor's
            ' Space path, such as the single-choice item search or the warehouse search. Marking
            ' the KeyPress handled keeps the full-width space out of the text.
            Dim _e As New KeyEventArgs(Keys.Space)
            ' If the Space branch leaves the key unhandled, the called handler forwards it to
            ' FncItiranKeyDown as usual.
            txtEditorStr_Cd_KeyDown(sender, _e)

        End If
    End Sub

    '説明：キーダウン時の処理を行う
    '引数：
    '   sender   : 発生した事象のオブジェクト
    '   e        : イベント発生時のキー情報をはじめとする情報
    Private Sub txtEditorStr_Nm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Nm.KeyDown

        ' F4 on the description field picks a Tekiyou entry, and Ctrl+F copies a value from the
        ' same field in the band above. The band start is found the same way as in the code editor
        ' handler.
        Dim sMsg As String = ""
        Dim nStartRow As Integer
        Dim nextFocus_Row As Integer
        Dim nextFocus_Col As Integer
        Dim bEditebleFlg As Boolean

        Dim CD As String = ""
        Dim NM1 As String = ""
        Dim TANI As String = ""
        Dim TANI_NM As String = ""

        Try
            '現在の段の開始行を求める
            nStartRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)  'スプレッドの現在の段開始行

            '必ずしもセルの編集が可能とは限らない
            bEditebleFlg = GetCellState_Editable(spd1_Main, nStartRow + m_SpdInfo.Fld(txtEditorStr_Nm.Tag).Dan, _
                                                            m_SpdInfo.Fld(txtEditorStr_Nm.Tag).Retu)

            Select Case e.KeyCode

                Case Keys.F4

                    Select Case CInt(txtEditorStr_Nm.Tag)

                        Case CInt(fldId.HIN_NM1) '適用
                            '取引区分が「490」の場合のみ適用検索を行う
                            If GetCellValue_String(spd1_Main, nStartRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, _
                                                   m_SpdInfo.Fld(fldId.DENKU_CD).Retu) = "490" Then

                                ' The description search runs only when the DENKU_CD cell of this
                                ' band holds "490". For any other value, F4 does nothing here and
                                ' goes on unhandled to FncItiranKeyDown.
                                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) = FK02.C_OK Then

                                    ' The update button is enabled only when the chosen code
                                    ' differs from txtTekiCd's text, which is also the search's
                                    ' starting code.
                                    If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                                        ChangeKosinBtnStateToCanUse()
                                    End If

                                    'セルの内容をエディタに反映する
                                    EditorUpdateFromCell()
                                    '-- 適用名称設定
                                    SetCellValue_String(spd1_Main, nStartRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, _
                                                        FK02.gusrFK02_Tekiyou.TEKI_NM1 + FK02.gusrFK02_Tekiyou.TEKI_NM2, True)

                                End If

                                ' Reached whether or not the search returned C_OK. With Ctrl, Alt
                                ' or Shift held, any chosen name is still written, but the editor
                                ' stays put and the key stays unhandled.
                                If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then

                                    'セルへの反映処理
                                    CellUpdateFromEditor(Nothing)

                                    'セルにエディットカーソルを遷移させる処理
                                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, _
                                                            m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, _
                                                            nextFocus_Row, nextFocus_Col)

                                    'セルの移動が行われない場合にエラーとなる事象の排除
                                    If nextFocus_Row = m_curRow AndAlso _
                                        nextFocus_Col = m_curCol Then
                                        '移動先が現在位置と同じ場合には処理を行わない
                                        Exit Try
                                    End If
                                    ' Because of the Exit Try above, when no other editable cell
                                    ' is found, the F4 is neither handled nor forwarded to
                                    ' FncItiranKeyDown.
                                    e.Handled = True
                                    ' The editor is hidden before the active cell moves, then
                                    ' reopened on the new cell by ShowEditor.
                                    HideEditor(True)

                                    'Cellにフォーカスをセットする
                                    spd1_Main.SetActiveCell(nextFocus_Row, nextFocus_Col)
                                    'Cell編集 START
                                    ShowEditor(nextFocus_Row, nextFocus_Col, True, True)
                                End If
                            End If
                    End Select

                ' Back and Delete match here, but the only inner case has no body. They stay
                ' unhandled and reach FncItiranKeyDown.
                Case Keys.Back, Keys.Delete

                    '適用名の削除は何気に行えない
                    'とりあえずこれは残しておく
                    Select Case CInt(txtEditorStr_Nm.Tag)

                        Case CInt(fldId.BIKOU)
                    End Select

                ' Ctrl+F copies from the band above: the source row is nStartRow minus DanSuu plus
                ' the field's Dan. With DanSuu 2 and nStartRow 6, the source band starts at row 4.
                ' The nStartRow >= DanSuu guard skips the first band, and F with other modifiers
                ' goes on unhandled.
                Case Keys.F

                    'Ctrl+Fで前の段の値を複写する
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift AndAlso nStartRow >= m_SpdInfo.DanSuu Then

                        Select Case CInt(txtEditorStr_Nm.Tag)

                            Case CInt(fldId.HIN_NM1) '適用
                                e.Handled = True

                                ' The copied text replaces the editor text and goes through
                                ' CellUpdateFromEditor like a typed value.
                                NM1 = GetCellValue_String(spd1_Main, nStartRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu)

                                With txtEditorStr_Nm
                                    .Text = NM1
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False

                            Case CInt(fldId.KIKAKU) '適用
                                e.Handled = True

                                ' KIKAKU is copied the same way, using that field's own Dan and
                                ' Retu.
                                TANI = GetCellValue_String(spd1_Main, nStartRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu)

                                With txtEditorStr_Nm
                                    .Text = TANI
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False

                            Case CInt(fldId.SIRSK_CD) '仕入先
                                e.Handled = True

                                ' For the supplier field, the copied code is written through
                                ' txtEditorStr_Cd and its Modified flag, not through the name
                                ' editor.
                                CD = GetCellValue_String(spd1_Main, nStartRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu)

                                With txtEditorStr_Cd
                                    .Text = CD
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False

                            Case CInt(fldId.BIKOU)
                                e.Handled = True

                                ' Both memo fields, BIKOU and BIKOU2, copy the same way, each from
                                ' its own position in the band above.
                                TANI_NM = GetCellValue_String(spd1_Main, nStartRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu)

                                With txtEditorStr_Nm
                                    .Text = TANI_NM
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False

                            Case CInt(fldId.BIKOU2)
                                e.Handled = True

                                TANI_NM = GetCellValue_String(spd1_Main, nStartRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.BIKOU2).Dan, m_SpdInfo.Fld(fldId.BIKOU2).Retu)

                                With txtEditorStr_Nm
                                    .Text = TANI_NM
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False

                        End Select

                    End If
            End Select

            ' Unhandled keys are forwarded as in the code editor, except when the F4 branch left
            ' through Exit Try.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)

            End If

        Catch ex As Exception
            ' Frame 0 is this handler, so the message names the handler.
            Dim f As New StackTrace
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                f.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                f.GetFrame(0).GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region


#Region "文字列エディタ（名称）入力制限"
    ''' <summary>
    ''' Limits two flag fields by checking e.Result, the text the edit would produce. The whole
    ''' resulting text must equal one allowed letter. Typing a second character or deleting the only
    ''' one is therefore cancelled.
    ''' </summary>
    Private Sub txtEditorStr_Nm_TextChanging(sender As Object, e As TextChangingEventArgs) Handles txtEditorStr_Nm.TextChanging

        Dim sMsg As String = ""
        Try
            ' Any other field id lets the text change through unchecked.
            Select Case CInt(txtEditorStr_Nm.Tag)
                Case CInt(fldId.G_TANKA_FL) '取引区分１
                    Select Case e.Result
                        ' Only "P" or "K" is kept for G_TANKA_FL. An empty result counts as "Case
                        ' Else" and is cancelled too.
                        Case "P", "K"
                            '入力の継続
                        Case Else
                            '入力の終了
                            e.Cancel = True
                            Exit Sub
                    End Select
                Case CInt(fldId.TANKA_FL) '更新区分
                    Select Case e.Result
                        ' TANKA_FL also accepts "C"; every other result, empty included, is
                        ' cancelled.
                        Case "P", "C", "K"
                            '入力の継続
                        Case Else
                            '入力の終了
                            e.Cancel = True
                    End Select
            End Select
        Catch ex As Exception
            ' Frame 0 is this handler, so the message names the handler, not the place the
            ' exception arose.
            Dim f As New StackTrace
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                f.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                f.GetFrame(0).GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
