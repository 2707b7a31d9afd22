' Handles keys pressed in the text editor that sits over the detail spreadsheet. The editor's Tag
' gives the field index being edited: 1 is the order line number, 4 the product, 7 the warehouse,
' 9 the lot and 26 the original order. Space and F4 open a lookup for that field, F3 opens product
' registration, Enter re-checks typed codes, and Backspace or Delete clears a linked order. A
' chosen value goes back into the editor and is written to the grid through CellUpdateFromEditor,
' and its details are kept in the matching m_MeisaiInput_* member. Any key left unhandled goes on
' to FncItiranKeyDown, and the KeyPress handler turns a full-width space into a Space press on
' this same path.
Imports System.Data.SqlTypes
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FRM_COM01_001
Imports SpdComm.SpreadCommon

Partial Public Class FRM_D31_001
  Inherits FRM_COM01_001

#Region " 定数等の宣言 "

  'M52（商品情報マスタ）


#End Region

#Region " メンバー "

  '指定定義変数

  '権限制御関係

  'スプレッドに入力中の情報

#End Region

  ''' <summary>一覧入力欄のエディタのキーダウン</summary>
  ''' <param name="sender">発生オブジェクト</param>
  ''' <param name="e">イベント</param>
  ''' <remarks></remarks>
  Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

    ' Shared with the Finally block: whatever text is left here when the handler ends is shown
    ' once in a message box, so branches that show their own message reset it to blank afterwards.
    Dim strErrMsg As String = ""
    Dim nRtn As Integer
    Dim Ret As Integer
    Dim WhereRow As Integer
    Dim sJyoutai As String
    Dim sTankaKbn As String

    Dim jyouken As typHinKnskInitJoken = New typHinKnskInitJoken

    ' Holds the editor text as it was before any lookup replaced it, so the product searches can
    ' be given the code the user had typed as a starting point.
    Dim HinCd_Bf As String = txtEditorStr_Cd.Text
    ' Starts False, so the stock and lot help results are used only when the cell turned out to be
    ' editable or a later branch sets this to True.
    Dim bSearch As Boolean = False

    Dim sirHAD As FK03HtuMei.gtypFK03HtuMei = New FK03HtuMei.gtypFK03HtuMei
    Dim sirJAD As FK03JyuMei.gtypFK03JyuMei = New FK03JyuMei.gtypFK03JyuMei

    Try

      ' Rounds the current row down to the first grid row of its record, since each record spans
      ' DanSuu rows; with DanSuu = 3 and m_curRow = 7, WhereRow = 7 - 1 = 6, and each field's Dan
      ' offset is then added to that.
      WhereRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
      ' Records whether the grid cell behind the editor (found by field index from the Tag) is
      ' editable; the warehouse stock help below applies its result only when this is True.
      bSearch = SpdComm.GetCellState_Editable(spd1_Main, _
                                              WhereRow + m_SpdInfo.Fld(CType(txtEditorStr_Cd.Tag, Integer)).Dan, _
                                              m_SpdInfo.Fld(CType(txtEditorStr_Cd.Tag, Integer)).Retu)
      ' Reads the record's field 38 and field 12 up front; the value "114" in field 38 switches
      ' the product searches to the Syokeihi parameter, and "K" in field 12 selects the lot unit
      ' price.
      sJyoutai = SpdComm.GetCellValue_String(spd1_Main, _
                                             WhereRow + m_SpdInfo.Fld(38).Dan, _
                                             m_SpdInfo.Fld(38).Retu)
      sTankaKbn = SpdComm.GetCellValue_String(spd1_Main, _
                                              WhereRow + m_SpdInfo.Fld(12).Dan, _
                                              m_SpdInfo.Fld(12).Retu)

      Select Case e.KeyCode

        '▼行ヘルプ表示(Editor)
        Case System.Windows.Forms.Keys.F3
          ' F3 is handled only for the product field when the editor holds a code and the user has
          ' use rights on the product master; otherwise the key falls through to FncItiranKeyDown.
          Select Case CType(txtEditorStr_Cd.Tag, Integer)
            Case 4  '品名
              If txtEditorStr_Cd.Text.Trim <> "" AndAlso FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                e.Handled = True
                KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
              End If
            Case Else
          End Select

          '▼各セルサーチ
        Case Keys.Space, Keys.F4

          Select Case CType(txtEditorStr_Cd.Tag, Integer)
            Case 1  '発注行No

              '発注一覧起動
              e.Handled = True
              ' Opens the order-line list filtered by the current supplier and the currency in
              ' cboTuka; the list is in browse-only mode unless the user has both use and inquiry
              ' rights.
              Ret = FK03HtuMei.ShowSansyo(Me, m_Sirsk.CD, True, FK03HtuMei.genmFK03HtuMei_NyuukaFlBit.Mi, cboTuka.SelectedItem.Text, sirHAD, FK01_Kengen_CanUse(m_nKyokaKbn_HtuDsp) And FK01_Kengen_CanSyokai(m_nKyokaKbn_HtuDsp))
              ' Runs once the dialog closes, whatever the user chose, and is passed this form's
              ' handle.
              Call FK01_FncToTopGamen(Me.Handle, "")

              If Ret = FK01.RTN_OK Then

                '発注行Noの妥当性チェック（同一行で入力済でないか判定）
                Ret = SearchHMeiSeq_In_SpdRows(sirHAD.HDATA_NO, sirHAD.HMEI_SEQ, WhereRow)
                ' Only a return of 15 lets the chosen line go ahead; 0 means the same order line
                ' is already entered on another record, and any other value leaves without a
                ' message.
                If Ret = 15 Then

                  '発注行が、自動補填可であることを確認する
                  '受注データがまだ存在せず、且つ、未入荷の入荷済区分（仮特定が行われた）場合は、自動補填が可能と判断する
                  Ret = Read_D22_HTU_BD_Minyuuka(sirHAD.HDATA_NO, sirHAD.HMEI_SEQ, m_MeisaiInput_HLineNo, strErrMsg)
                  ' On success m_MeisaiInput_HLineNo holds the line details read back, and its
                  ' order number becomes the cell text.
                  If Ret = FK01.RTN_OK Then

                    '発注行Noをスプレッドにセット
                    txtEditorStr_Cd.Text = m_MeisaiInput_HLineNo.Hd_HTU_NO
                    ' Modified is raised only while the text is written back and lowered right
                    ' after, so a later Enter on the product or warehouse field does not repeat a
                    ' lookup for a value that came from a dialog.
                    txtEditorStr_Cd.Modified = True
                    'ここで上記の編集をスプレッドへ反映
                    CellUpdateFromEditor()
                    txtEditorStr_Cd.Modified = False

                  Else
                    '発注行Noのみがセットされていた状態（エラーが発生したときでも発注行Noは取得しておく）だが、エラーメッセージはクリア
                    m_MeisaiInput_HLineNo.Initialize()

                    ' A return of 15 replaces any text the read put into strErrMsg with a fixed
                    ' message telling the user to search and choose again; other failures show the
                    ' read's own message.
                    If Ret = 15 Then
                      strErrMsg = "選択した発注明細は、他端末もしくは自端末により割り込み更新されたため、入荷対象ではなくなりました。" & vbCrLf & "再度、発注明細検索画面で検索し、選択し直してください。"
                    End If

                    'エラーメッセージ表示
                    MessageBox.Show(strErrMsg _
                                                   , C_GAMEN_NAME _
                                                   , System.Windows.Forms.MessageBoxButtons.OK _
                                                   , System.Windows.Forms.MessageBoxIcon.Exclamation)
                    ' Cleared so that the Finally block does not show the same message a second
                    ' time.
                    strErrMsg = ""

                  End If

                Else
                  '発注行Noのみがセットされていた状態（エラーが発生しても発注行Noは取得しておく）だが、エラーメッセージはクリア
                  m_MeisaiInput_HLineNo.Initialize()

                  ' The line data kept so far is thrown away before either outcome, so a rejected
                  ' choice leaves no order line attached to the record.
                  If Ret = 0 Then
                    '★エラー：重複する発注Noが入力されている
                    'エラーメッセージ表示
                    MessageBox.Show("選択された発注行Noは既に他の行で入力済みのため、指定できません。" _
                                                   , C_GAMEN_NAME _
                                                   , System.Windows.Forms.MessageBoxButtons.OK _
                                                   , System.Windows.Forms.MessageBoxIcon.Exclamation)

                  Else
                    '（エラーメッセージは表示せず）処理を抜ける

                  End If
                End If

              End If

            Case 26  '元受注
              '受注一覧起動
              e.Handled = True
              ' Opens the order list with no customer filter and all shipping states; as with the
              ' order lines, full rights are needed for more than browsing.
              Ret = FK03JyuMei.ShowSansyo(Me, "", False, FK03JyuMei.genmFK03JyuMei_SyukkaFlBit.All, FK03JyuMei.genmFK03JyuMei_KanseiOnlyBit.CheckOff, "", sirJAD, FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp))
              Call FK01_FncToTopGamen(Me.Handle, "")
              If Ret = FK01.RTN_OK Then
                ' The whole selection is stored before the order number is written, so the record
                ' keeps its line details as well as the number shown.
                m_MeisaiInput_JLineNo = sirJAD

                txtEditorStr_Cd.Text = sirJAD.JYU_NO
                txtEditorStr_Cd.Modified = True
                'ここで上記の編集をスプレッドへ反映
                CellUpdateFromEditor()
                txtEditorStr_Cd.Modified = False
              End If

            Case 4  '品名

              If Not txtEditorStr_Cd.ReadOnly Then

                '検索条件セット
                e.Handled = True
                ' The search filter starts empty and gets either the staff member's office code or
                ' the supplier being entered, depending on the global setting; with neither
                ' setting both stay blank.
                jyouken.Initialize()
                Select Case gunyKNSK_INIT_SIR_HIN
                  Case FKDef.genmKnskInitSirHin.TanJigyou
                    '担当者の事業所コード
                    jyouken.JigyouCd = m_Tanto.JIGYOU_CD

                  Case FKDef.genmKnskInitSirHin.Sirsk
                    '入力中の仕入先（なければブランク）
                    jyouken.SirskCd = Me.txtSirskCd.Text

                End Select

                If e.KeyCode = Keys.Space Then
                  '全角スペースが押されたとき

                  '品コード先頭
                  gusrFK02_HinCdTop = HinCd_Bf
                  ' Space runs a single-choice search that starts from the typed text, and its
                  ' result is written into the current record only.
                  If sJyoutai = "114" Then        '預品対応（品名ヘルプ検索に品物区分による条件追加）
                    '品名検索
                    nRtn = FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", jyouken.SirskCd, jyouken.JigyouCd, , , , , , , FK02.FK02Hin_SyokeihiParam.Syokeihi, SpdComm.HinDispRank.GenkaShn)
                  Else
                    '品名検索
                    nRtn = FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", jyouken.SirskCd, jyouken.JigyouCd, , , , , , , FK02.FK02Hin_SyokeihiParam.Normal, SpdComm.HinDispRank.GenkaShn)
                  End If
                  If nRtn = FK01.RTN_OK Then

                    m_MeisaiInput_Hin = gusrFK02_Hin
                    txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                    txtEditorStr_Cd.Modified = True
                    'ここで上記の編集をスプレッドへ反映
                    CellUpdateFromEditor()
                    txtEditorStr_Cd.Modified = False

                  End If

                ElseIf e.KeyCode = Keys.F4 Then
                  '複数行返し検索

                  '品コード先頭
                  gusrFK02_HinCdTop = HinCd_Bf
                  If sJyoutai = "114" Then       '預品対応（品名ヘルプ検索に品物区分による条件追加）
                    '品名検索
                    nRtn = FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, "", jyouken.SirskCd, jyouken.JigyouCd, , , , , , , FK02.FK02Hin_SyokeihiParam.Syokeihi, SpdComm.HinDispRank.GenkaShn)
                  Else
                    '品名検索
                    nRtn = FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, "", jyouken.SirskCd, jyouken.JigyouCd, , , , , , , FK02.FK02Hin_SyokeihiParam.Normal, SpdComm.HinDispRank.GenkaShn)
                  End If
                  If nRtn = FK01.RTN_OK Then

                    ' F4 allows several products to be chosen; layout is suspended while rows are
                    ' added, and the Finally block resumes it again if the loop throws.
                    spd1.SuspendLayout()

                    '全てスプレッドに反映
                    For i As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1

                      '品名の抽出情報を１件毎に確認
                      m_MeisaiInput_Hin = gusrFK02Multi_Hin.Item(i)

                      txtEditorStr_Cd.Text = m_MeisaiInput_Hin.HIN_CD
                      txtEditorStr_Cd.Modified = True
                      'ここで上記の編集をスプレッドへ反映
                      CellUpdateFromEditor()

                      '▼品名全て返し
                      If i <> 0 Then
                        ' Items are written from last to first; after every item except index 0, a
                        ' new record is added at WhereRow with this record's field 38 value before
                        ' the next item is written. With 3 items chosen, items 2, 1 and 0 are
                        ' written and 2 records are added.
                        Dim strnext_DenDt As String = SpdComm.GetCellValue_String(spd1_Main, _
                                                                                  WhereRow + m_SpdInfo.Fld(38).Dan, _
                                                                                  m_SpdInfo.Fld(38).Retu)
                        SpdAddNewRow(WhereRow, strnext_DenDt)
                      End If

                    Next i

                    ' Renumbering, row checks and row colours run once after the whole batch, not
                    ' once per item.
                    spd1.ResumeLayout()

                    '行チェック、行色
                    Call SpdReNumber()
                    ' Modified stays True through the loop and is lowered only once every item has
                    ' been written.
                    txtEditorStr_Cd.Modified = False
                  End If
                End If

              End If

            Case 7  '倉庫
              ' Field 48 equal to 1 marks a deposited-goods record; there both Space and F4 run a
              ' plain warehouse search limited to the staff member's office.
              If SpdComm.GetCellValue_Integer(spd1_Main, _
                                              WhereRow + m_SpdInfo.Fld(48).Dan, _
                                              m_SpdInfo.Fld(48).Retu) = 1 Then    '預品
                '=====================================
                'A.倉庫検索(K_SelNo=1)
                If Not txtEditorStr_Cd.ReadOnly Then

                  e.Handled = True
                  '倉庫抽出
                  nRtn = FK02_Search_Souko(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD)
                  If nRtn = FK01.RTN_OK Then
                    With m_MeisaiInput_Souko
                      .Initialize()
                      .SOUKO_CD = gusrFK02_Souko.SOUKO_CD.Trim
                      .SOUKO_RM = gusrFK02_Souko.SOUKO_RM.Trim
                      .Souko_JIGYOU_CD = gusrFK02_Souko.JIGYOU_CD.Trim
                    End With

                    txtEditorStr_Cd.Text = gusrFK02_Souko.SOUKO_CD
                    txtEditorStr_Cd.Modified = True
                    'ここで上記の編集をスプレッドへ反映
                    CellUpdateFromEditor()
                    txtEditorStr_Cd.Modified = False
                  End If

                End If

              Else
                ' For other records F4 opens the stock help for this record, and the help itself
                ' does not write to the grid; the result is used only when the warehouse cell is
                ' editable and the user confirmed.
                If e.KeyCode = Keys.F4 Then
                  '=====================================
                  'B.在庫ヘルプ
                  Dim strSSOUKO As FK13.gtypFK13SelData = New FK13.gtypFK13SelData

                  e.Handled = True

                  '在庫ヘルプ表示(バックグラウンドでの再検索を避けるため、選択時にスプレッドへのセットは呼び出し元で行う)
                  nRtn = ShowZaikoBox(WhereRow, bSearch, strSSOUKO)

                  If bSearch AndAlso nRtn = FK01.RTN_OK Then

                    m_MeisaiInput_Souko = strSSOUKO
                    txtEditorStr_Cd.Text = m_MeisaiInput_Souko.SOUKO_CD
                    txtEditorStr_Cd.Modified = True
                    'ここで上記の編集をスプレッドへ反映
                    CellUpdateFromEditor()
                    txtEditorStr_Cd.Modified = False

                  End If

                Else
                  '=====================================
                  'C.倉庫検索(K_SelNo=0)
                  If Not txtEditorStr_Cd.ReadOnly Then

                    e.Handled = True
                    '倉庫抽出
                    nRtn = FK02_Search_Souko(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD)
                    If nRtn = FK01.RTN_OK Then
                      With m_MeisaiInput_Souko
                        .Initialize()
                        .SOUKO_CD = gusrFK02_Souko.SOUKO_CD.Trim
                        .SOUKO_RM = gusrFK02_Souko.SOUKO_RM.Trim
                        .Souko_JIGYOU_CD = gusrFK02_Souko.JIGYOU_CD.Trim
                      End With

                      txtEditorStr_Cd.Text = gusrFK02_Souko.SOUKO_CD
                      txtEditorStr_Cd.Modified = True
                      'ここで上記の編集をスプレッドへ反映
                      CellUpdateFromEditor()
                      txtEditorStr_Cd.Modified = False
                    End If

                  End If

                End If
              End If

            Case 9  '商品ロット
              ' Lot help is offered only on deposited-goods records; on other records the key is
              ' not handled and goes on to FncItiranKeyDown.
              If SpdComm.GetCellValue_Integer(spd1_Main, _
                                WhereRow + m_SpdInfo.Fld(48).Dan, _
                                m_SpdInfo.Fld(48).Retu) = 1 Then    '預品
                sJyoutai = SpdComm.GetCellValue_String(spd1_Main, _
                                                       WhereRow + m_SpdInfo.Fld(38).Dan, _
                                                       m_SpdInfo.Fld(38).Retu)
                ' States 111, 121 and 131 open the help on either key, and any other state opens
                ' it only on F4. For example, state "114" with Space does nothing here, while
                ' state "114" with F4 opens the help.
                If sJyoutai = "111" _
                OrElse sJyoutai = "121" _
                OrElse sJyoutai = "131" _
                OrElse e.KeyCode <> Keys.Space Then
                  'A.商品ロットヘルプ
                  Dim strSLOT As FK13Lot.gtypFK13SelLot = New FK13Lot.gtypFK13SelLot

                  e.Handled = True

                  '在庫ヘルプ表示(バックグラウンドでの再検索を避けるため、選択時にスプレッドへのセットは呼び出し元で行う)
                  If sJyoutai = "111" _
                  OrElse sJyoutai = "121" _
                  OrElse sJyoutai = "131" Then
                    ' In these three states the help always runs in search mode and its result is
                    ' always applied, whether or not the lot cell is editable.
                    bSearch = True
                    nRtn = ShowLotZaikoBox(WhereRow, True, strSLOT)
                  Else
                    nRtn = ShowLotZaikoBox(WhereRow, False, strSLOT)
                  End If

                  ' For other states the chosen lot is written only when the lot cell is editable;
                  ' the lot number, serial, sell-by date, unit price, specification, unit name and
                  ' receipt date are all written directly into the record's cells before the
                  ' editor is flushed.
                  If bSearch AndAlso nRtn = FK01.RTN_OK Then
                    txtEditorStr_Cd.Text = strSLOT.LOT_NO
                    txtEditorStr_Cd.Modified = True
                    SpdComm.SetCellValue_String(spd1_Main, _
                                                WhereRow + m_SpdInfo.Fld(9).Dan, _
                                                m_SpdInfo.Fld(9).Retu, _
                                                strSLOT.LOT_NO)
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                                WhereRow + m_SpdInfo.Fld(10).Dan, _
                                                m_SpdInfo.Fld(10).Retu, _
                                                strSLOT.LOT_RENBAN)
                    SpdComm.SetCellValue_Date(spd1_Main, _
                                                WhereRow + m_SpdInfo.Fld(11).Dan, _
                                                m_SpdInfo.Fld(11).Retu, _
                                                strSLOT.SELL_BY_YMD)

                    '品名の商品単価区分で現地通貨か円通貨か判定し、7列目に更新
                    If sTankaKbn = "K" Then
                      ' The K unit-price kind takes the lot's LOT_GENTANKA_JYU price and any other
                      ' kind takes LOT_GENTANKA.
                      SpdComm.SetCellValue_Decimal(spd1_Main, _
                                              WhereRow + m_SpdInfo.Fld(22).Dan, _
                                              m_SpdInfo.Fld(22).Retu, _
                                              strSLOT.LOT_GENTANKA_JYU)
                    Else
                      SpdComm.SetCellValue_Decimal(spd1_Main, _
                                              WhereRow + m_SpdInfo.Fld(22).Dan, _
                                              m_SpdInfo.Fld(22).Retu, _
                                              strSLOT.LOT_GENTANKA)
                    End If

                    SpdComm.SetCellValue_String(spd1_Main, _
                                                WhereRow + m_SpdInfo.Fld(6).Dan, _
                                                m_SpdInfo.Fld(6).Retu, _
                                                strSLOT.KIKAKU)
                    SpdComm.SetCellValue_String(spd1_Main, _
                                                WhereRow + m_SpdInfo.Fld(18).Dan, _
                                                m_SpdInfo.Fld(18).Retu, _
                                                strSLOT.TANI_NM)

                    SpdComm.SetCellValue_String(spd1_Main, _
                                                WhereRow + m_SpdInfo.Fld(55).Dan, _
                                                m_SpdInfo.Fld(55).Retu, _
                                                strSLOT.LOT_IN_YMD)
                    'ここで上記の編集をスプレッドへ反映
                    CellUpdateFromEditor()
                    txtEditorStr_Cd.Modified = False

                  End If

                End If
              End If

            Case Else
          End Select

        Case System.Windows.Forms.Keys.Enter

          '読み取り専用の状態、又は売上区分による入出庫なし明細の場合は、Enter押下時は次の行に移動
          If Not txtEditorStr_Cd.ReadOnly Then

            '更新操作に該当するEnterキー押下(通常はエディタからスプレッドへの転記は自動で行われるが、
            'エディタからスプレッドへの転記に失敗した場合はEnterキーで再度転記を試みる)
            Select Case CType(txtEditorStr_Cd.Tag, Integer)

              Case 4  '品名

                ' Enter only re-checks a product code the user has typed since the last
                ' write-back; it searches without a dialog and without supplier or office filters.
                If txtEditorStr_Cd.Modified = True Then

                  If txtEditorStr_Cd.Text <> "" Then

                    '品名検索(エディタにて変更加えた場合のみヘルプ表示)
                    If sJyoutai = "114" Then
                      nRtn = FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", , , , , , , FK02.FK02Hin_SyokeihiParam.Syokeihi, SpdComm.HinDispRank.GenkaShn)
                    Else
                      nRtn = FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", , , , , , , FK02.FK02Hin_SyokeihiParam.Normal, SpdComm.HinDispRank.GenkaShn)
                    End If

                    If nRtn = FK01.RTN_OK Then

                      m_MeisaiInput_Hin = gusrFK02_Hin
                      txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                      txtEditorStr_Cd.Modified = True
                      'ここで上記の編集をスプレッドへ反映
                      CellUpdateFromEditor()
                      txtEditorStr_Cd.Modified = False

                    Else
                      '他の行では既に使われている品名やNGの場合は、品名及び内部データもクリア
                      txtEditorStr_Cd.Text = ""
                      ' A failed lookup clears the text as well as the stored product, so the
                      ' blank-field check below opens the search dialog straight away.
                      m_MeisaiInput_Hin.Initialize()
                    End If

                  End If
                End If

                '入力欄がブランクの場合に、ヘルプを表示する
                If txtEditorStr_Cd.Text = "" Then
                  '検索条件セット
                  e.Handled = True
                  ' Reached when the field was blank to begin with or was just cleared; the
                  ' filtered product search dialog opens just as it does for Space.
                  jyouken.Initialize()
                  Select Case gunyKNSK_INIT_SIR_HIN
                    Case FKDef.genmKnskInitSirHin.TanJigyou
                      '担当者の事業所コード
                      jyouken.JigyouCd = m_Tanto.JIGYOU_CD
                    Case FKDef.genmKnskInitSirHin.Sirsk
                      '入力中の仕入先（なければブランク）
                      jyouken.SirskCd = Me.txtSirskCd.Text
                  End Select

                  '品名検索
                  '品コード先頭
                  gusrFK02_HinCdTop = HinCd_Bf
                  If sJyoutai = "114" Then
                    nRtn = FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", jyouken.SirskCd, jyouken.JigyouCd, , , , , , , FK02.FK02Hin_SyokeihiParam.Syokeihi, SpdComm.HinDispRank.GenkaShn)
                  Else
                    nRtn = FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", jyouken.SirskCd, jyouken.JigyouCd, , , , , , , FK02.FK02Hin_SyokeihiParam.Normal, SpdComm.HinDispRank.GenkaShn)
                  End If
                  If nRtn = FK01.RTN_OK Then

                    m_MeisaiInput_Hin = gusrFK02_Hin
                    txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                    txtEditorStr_Cd.Modified = True
                    'ここで上記の編集をスプレッドへ反映
                    CellUpdateFromEditor()
                    txtEditorStr_Cd.Modified = False

                  End If
                End If

              Case 7  '倉庫
                If txtEditorStr_Cd.Modified = True Then

                  If txtEditorStr_Cd.Text <> "" Then

                    '倉庫抽出
                    nRtn = FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False, FK02.FK02Siyokbn.SiyoOn)
                    ' Enter checks a typed warehouse code without the office filter that the Space
                    ' and F4 searches use; if the code is not found, the text stays as it was
                    ' typed.
                    If nRtn = FK01.RTN_OK Then
                      With m_MeisaiInput_Souko
                        .Initialize()
                        .SOUKO_CD = gusrFK02_Souko.SOUKO_CD.Trim
                        .SOUKO_RM = gusrFK02_Souko.SOUKO_RM.Trim
                        .Souko_JIGYOU_CD = gusrFK02_Souko.JIGYOU_CD.Trim
                      End With

                      txtEditorStr_Cd.Text = gusrFK02_Souko.SOUKO_CD
                      txtEditorStr_Cd.Modified = True
                      'ここで上記の編集をスプレッドへ反映
                      CellUpdateFromEditor()
                      txtEditorStr_Cd.Modified = False
                    End If
                  End If
                End If

              Case Else
            End Select
          End If

        Case System.Windows.Forms.Keys.Back _
          , System.Windows.Forms.Keys.Delete
          'エディタに対してのBackSpaceキー、Deleteキー押下

          Select Case CType(txtEditorStr_Cd.Tag, Integer)

            Case 1  '発注行No

              ' Backspace and Delete on a filled order-line field clear the whole field and its
              ' stored line details at once; on an empty field the key goes on to
              ' FncItiranKeyDown.
              If txtEditorStr_Cd.Text <> "" Then
                e.Handled = True
                'In.入力欄クリア
                '　→スプレッドの発注行Noに対する内部データクリア
                m_MeisaiInput_HLineNo.Initialize()

                txtEditorStr_Cd.Text = ""
                txtEditorStr_Cd.Modified = True
                'ここで上記の編集をスプレッドへ反映
                CellUpdateFromEditor()
                txtEditorStr_Cd.Modified = False

              End If

            Case 26  '元受注

              ' The same clearing rule applies to the original order field and its stored order
              ' line.
              If txtEditorStr_Cd.Text <> "" Then
                e.Handled = True
                'In.入力欄クリア
                '　→スプレッドの元受注Noに対する内部データクリア
                m_MeisaiInput_JLineNo.Initialize()

                txtEditorStr_Cd.Text = ""
                txtEditorStr_Cd.Modified = True
                'ここで上記の編集をスプレッドへ反映
                CellUpdateFromEditor()
                txtEditorStr_Cd.Modified = False

              End If

            Case Else
          End Select

      End Select  '押されたキー
      ' Any key not marked handled by the branches above, including searches that were skipped
      ' because the field was read-only, gets the grid's general key handling.
      If Not e.Handled Then
        Call FncItiranKeyDown(sender, e)
      End If

    Catch ex As Exception
      ' Frame 0 is this method, so the message shows the class and method name under the exception
      ' text; it is displayed by the Finally block.
      Dim sf As StackFrame = New StackTrace().GetFrame(0)   '現在のスタックトレースを取得
      strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

    Finally
      Try
        ' Called on every exit, even when layout was never suspended; any exception it raises is
        ' ignored so that the error message below can still be shown.
        spd1.ResumeLayout()
      Catch ex As Exception
      End Try
      If strErrMsg <> "" Then
        'エラーメッセージ表示
        MessageBox.Show(strErrMsg _
                        , C_GAMEN_NAME _
                        , System.Windows.Forms.MessageBoxButtons.OK _
                        , System.Windows.Forms.MessageBoxIcon.Exclamation)
      End If

    End Try

  End Sub

  Private Sub txtEditorStr_Cd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress

    '全角スペース
    If e.KeyChar = "　" Then
      ' A full-width space is marked handled so that the character is not typed into the editor.
      Dim mykeyevent As KeyEventArgs

      e.Handled = True
      ' The key is sent on as a normal Space KeyDown, so a full-width space opens the same
      ' single-choice lookups as a half-width Space.
      mykeyevent = New KeyEventArgs(System.Windows.Forms.Keys.Space)
      Call txtEditorStr_Cd_KeyDown(sender, mykeyevent)

    End If

  End Sub

End Class
