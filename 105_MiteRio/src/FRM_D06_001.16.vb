' Loads a saved order slip for update or delete, fills in the header, detail grid, attached-file
' label and tax footer, and returns the form from its second input stage to the first. It also
' clears the per-slip state and checks the key fields before a new slip is started. The members
' share form state: m_Target, m_JyuNew and m_Toksk hold the current slip and customer, and
' g_TotalByZeirit holds totals by tax code and rate. m_TaxLineOldData and m_NebikiLineOldData hold
' saved tax and discount lines that are laid over those totals. Loading runs in a fixed order:
' HensuuClear_On_DataInput, then ErrCheck_Edit_1, SetHd_FromStruct, SetSpdFromList, the Uwagaki
' overlays, the footer, and finally the tax total.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D06_001
  Inherits FRM_COM01_001

#Region "プロパティ、列挙定数、構造体"


#End Region

#Region "Private定数"

#End Region

#Region "Private変数"

#End Region

#Region "Private関数"

  ''' <summary>
  ''' 受注伝票１件取得、画面表示（明細クリア後、当該明細行数を表示、得意先、商品情報は表示しない）、
  ''' データNo.をｸﾘｱ、操作モードを「入力２」に変更
  ''' </summary>
  ''' <param name="PI_DataNo">データNo</param>
  ''' <param name="PI_Mode">操作モード（入力２）</param>
  ''' <remarks></remarks>
  Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, ByVal PI_Mode As MyMode)
    ' Every failure path leaves its text here, whether it is set in the Catch or by a callee
    ' through ByRef. The Finally block shows a warning box only when this is non-empty.
    Dim TmpMsg As String = ""               'メッセージ
    ' Set by ErrCheck_Edit_1 to the control that caused an error. When it is left Nothing or is
    ' disabled, focus goes to the next control in pnlHd.
    Dim objControl As Control = Nothing     'メッセージ表示後のフォーカス設定先

    Try
      ' The form is disabled while loading so it takes no input. The Finally block re-enables it
      ' after success, Exit Try or an exception.
      Me.Enabled = False

      '初期化
      'キー項目、ヘッダー部についてはモードにより設定
      '明細部は初期状態（モードにより設定）とし、行数を表示

      HensuuClear_On_DataInput()

      m_JyuOld.Initialize() '読込時点の伝票状態を保持

      ' The form first enters stage 1 of the same operation. SubChangeMode(PI_Mode) at the end of
      ' the Try is skipped by every Exit Try, so a failed load leaves the form in Edit_1 or
      ' Delete_1.
      If PI_Mode = MyMode.Edit_2 Then
        '更新の場合
        SubChangeMode(MyMode.Edit_1)
      Else
        '削除の場合
        SubChangeMode(MyMode.Delete_1)
      End If

      '---------------------------------------------------
      'データNo.から情報取得
      '---------------------------------------------------
      m_Target.JDATA_NO = PI_DataNo

      '---------------------------------------------------
      'ユーザー権限による画面項目個別設定（更新機能等が操作できるかどうか）
      '---------------------------------------------------
      Select Case PI_Mode
        ' In update mode without edit permission, all editing and the DB update are switched off,
        ' so the slip is view-only. With permission, the flags keep the values set by
        ' m_GamenKyoka.Initialize.
        Case MyMode.Edit_2
          '更新の場合
          If m_Kengen.Edit = False Then
            '更新権限が無い場合
            With m_GamenKyoka
              .EditValue = False        '項目の編集
              .RowAdd = False           '行追加
              .RowDel = False           '行削除
              .RowMov = False           '行移動
              .DbKousin = False         '更新
            End With
          End If
        ' Any mode other than Edit_2 is handled as delete. Editing is off, and the DB action
        ' follows the delete permission.
        Case Else
          '削除の場合
          With m_GamenKyoka
            .EditValue = False          '項目の編集
            .RowAdd = False             '行追加
            .RowDel = False             '行削除
            .RowMov = False             '行移動
            .DbKousin = m_Kengen.Delete '削除
          End With
      End Select

      '受注伝票関連テーブル読込（画面表示では全件取得）
      If ErrCheck_Edit_1(objControl, TmpMsg, True) <> 0 Then
        ' The callee has already set TmpMsg and objControl, so the Finally block reports the error
        ' and sets focus.
        Exit Try
      End If

      'ヘッダー部の取得データ表示
      If SetHd_FromStruct(m_JyuNew, TmpMsg) <> 0 Then
        Exit Try
      End If

      '----------------
      'ファイルパスの表示
      '----------------
      If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
        ' With the WebReport option on, the checkbox is shown unchecked and disabled, so it only
        ' marks the feature on this screen.
        chkDenchoUpload.Visible = True
        chkDenchoUpload.Checked = False
        chkDenchoUpload.Enabled = False

        ' The WebReport DB connection and the Azure info must both succeed before GetWRChoboInfo
        ' is called, because the URL below uses m_WRAzureInfo.ST_USER. Either failure stops the
        ' rest of the load.
        With m_JyuNew

          'WebReportデータベースへの接続
          If ConnectToWebReportDB(TmpMsg) <> 0 Then
            Exit Try
          End If
          'WebReport契約の
          If GetWRAzureInfo(TmpMsg) <> 0 Then
            Exit Try
          End If

          Dim WRDs As New DataSet

          ' This stays empty unless a registration row with a non-blank CHOBO_ID is found.
          Dim FileDL As String = ""

          'クラウドサービス上としりょうマスタへの登録を確認する。
          If GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, .JDATA_NO, m_PgTableInfo.PG_NM, WRDs, TmpMsg, "1", "") <> 0 Then
            Exit Try
          End If

          'なければ空白のまま
          If WRDs.Tables(0).Rows.Count <> 0 AndAlso CType(WRDs.Tables(0).Rows(0).Item("CHOBO_ID"), String).Trim <> "" Then

            'あればDL
            FileDL = "https://" & m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & gunyWR_KEIYAKU_ID & "/in/" & m_PgTableInfo.PG_ID & "/" & CType(WRDs.Tables(0).Rows(0).Item("UP_FILE_NM"), String).Trim

            '表示名の設定
            lblFilePath.Text = CType(WRDs.Tables(0).Rows(0).Item("DW_FILE_NM"), String).Trim
            ' The label shows the stored download file name (DW_FILE_NM). The Tag holds the full
            ' HTTPS URL: the storage account ST_USER, a share named by gunyWR_KEIYAKU_ID, then
            ' "in", PG_ID and the uploaded file name.
            lblFilePath.Tag = FileDL

          Else
            ' When there is no row, or CHOBO_ID is blank, the label falls back to the slip's own
            ' FILE_PATH, the same value SetHd_FromStruct already set.
            lblFilePath.Text = .FILE_PATH
            lblFilePath.Tag = .FILE_PATH
          End If

        End With
      Else
        ' With the option off, the checkbox is hidden and left unchecked and disabled.
        chkDenchoUpload.Visible = False
        chkDenchoUpload.Checked = False
        chkDenchoUpload.Enabled = False
      End If

      ' Fills the slip-type combo with rows whose GENKAKE_FL is the target's value or 0. For
      ' example, a target value of 2 gives the filter "(C06.GENKAKE_FL IN (2, 0))". Only a
      ' negative return stops the load.
      Dim RtnDenku As Integer = FK07.FK07_SetDenkuLst("4", m_Denku, cboEditor_Denku, TmpMsg,
                                      1, "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & 0 & "))", False)
      If RtnDenku < 0 Then
        Exit Try
      End If

      ' Picks the default slip-type index by code: "420" for Cash, "430" for Mae, and "410" for
      ' anything else. It searches the list just loaded into m_Denku, so it must come after the
      ' call above.
      Select Case m_Target.GENKAKE_FL
        Case FKDef.genmGenKakeFl.Cash
          m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "420")
        Case FKDef.genmGenKakeFl.Mae
          m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "430")
        Case Else
          m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "410")
      End Select

      '明細部の取得データ表示
      If SetSpdFromList(m_JyuNew.Bd, TmpMsg) <> 0 Then
        Exit Try
      End If

      '上欄の内内税明細行（上欄の内内税は内内税情報が複数行発生する事が無い）
      For i As Integer = 0 To m_NebikiLineOldData.Count - 1
        ' Each saved discount line is copied onto the g_TotalByZeirit entry with the same tax code
        ' and rate. Lines with no matching entry change nothing.
        Uwagaki_TotalByZeirit_Nebiki(i)
      Next

      'フッダー部のプロパティ設定
      If SetFooterPropaties(TmpMsg) <> 0 Then
        Exit Try
      End If

      '明細部の合計表示更新
      '金額合計をg_TotalByZeiritへコピー
      '請求時外税の場合、上欄の全行の税額_Uwaga_Totalの合計を求める
      RefreshTotal(-1)

      ' For DenSoto or DenMeisaiSoto slips with saved tax lines, the tax total is the sum of the
      ' saved IKKATUZEI values. For example, 800 and 80 give 880. Each saved amount also replaces
      ' the matching total entry.
      If (m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
          m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) AndAlso
         m_TaxLineOldData.Count > 0 Then
        '上欄の集計税額内訳から税額合計を求める
        With txtZeiSum
          ' The total is reset before summing, because the Value from the earlier footer setup
          ' would otherwise be added to.
          .Value = 0
          For ii As Integer = 0 To m_TaxLineOldData.Count - 1
            .Value += m_TaxLineOldData(ii).IKKATUZEI
            '上欄の合計を更新
            Uwagaki_TotalByZeirit(ii)
          Next
          .Modified = True
        End With

        'フッダー部の税額からの計算処理実行
        '2022/04/06 共通税率対応 インボイス対応でなくても請求時外税で消費税、地方消費税が発生している伝票を参照した際に税額が正しくセットされない問題
        '  複数税率に対応した処理に変更する。
        txtZeiSum_Validating(txtZeiSum, Nothing)
      Else
        ' Otherwise the tax is recomputed from the detail rows by CalcDenpyoZei(False), and the
        ' total is the sum of IKKATUZEI over every g_TotalByZeirit entry.
        txtZeiSum.Value = 0

        '上欄の内外税明細行（手動編集を行うと、より詳細な行数になる事がある）
        CalcDenpyoZei(False)
        For ii As Integer = 0 To g_TotalByZeirit.Count - 1
          txtZeiSum.Value += g_TotalByZeirit(ii).IKKATUZEI
        Next
      End If

      'モード設定：入力２
      SubChangeMode(PI_Mode)

    Catch ex As Exception
      ' Frame 0 is this method, so the message carries the exception text, the declaring type and
      ' this method's name.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      TmpMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    Finally
      ' This runs after success, Exit Try and exceptions alike, so the form is never left
      ' disabled.
      Me.Enabled = True
      Me.Show()

      Try
        ' Errors while setting focus are swallowed so that the message box below is still shown.
        If Not objControl Is Nothing AndAlso objControl.Enabled = True Then
          objControl.Focus()
        Else
          Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
        End If
        objControl = Nothing
      Catch ex As Exception
      End Try

      '異常終了時メッセージ
      If TmpMsg <> "" Then
        MessageBox.Show(TmpMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' ヘッダー部のセット
  ''' </summary>
  ''' <param name="PI_HdNew">ヘッダー部のデータ</param>
  ''' <param name="PO_ErrMsg">メッセージ</param>
  ''' <returns>終了コード</returns>
  ''' <remarks></remarks>
  Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
    ' Set to 0 only as the last step of the Try, so any Exit Try or exception returns -255.
    Dim RtnCode As Integer = -255       '終了コード
    Try
      PO_ErrMsg = ""

      txtDenYmd.Text = PI_HdNew.DEN_YMD
      txtDenYmd.Modified = False

      txtNoukiYmd.Text = PI_HdNew.NOUKI_YMD
      txtNoukiYmd.Modified = False

      ' A negative search result returns -255 with PO_ErrMsg still empty. The caller then stops
      ' loading but shows no message box.
      If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
        Exit Try
      End If

      ' The search leaves its result in the shared FK02.gusrFK02_Tanto, so this read must follow
      ' the search.
      m_Tanto = FK02.gusrFK02_Tanto

      txtTanCd.Text = m_Tanto.TAN_CD.Trim
      txtTanCd.Modified = False
      lblTanRm.Text = m_Tanto.TAN_RM.Trim
      lblJigyouRm.Text = m_Tanto.JIGYOU_RM

      txtGotantou.Text = PI_HdNew.GOTANTOU

      '納入先と配送先は前の情報をクリアしないと表示が乱れるため、クリアする
      txtNounyuCd.Text = ""
      txtNounyuCd.Modified = False
      txtNounyuNm1.Text = ""
      txtNounyuNm2.Text = ""
      txtPostNo.Text = ""
      txtAdr1.Text = ""
      txtAdr2.Text = ""
      txtAdr3.Text = ""
      txtAdr4.Text = ""
      txtTelNo.Text = ""
      txtFaxNo.Text = ""
      txtNounyuGotantou.Text = ""

      ' ADR3, ADR4 and NOUNYU_GOTANTOU are refilled only for foreign (Soto) customers. For other
      ' customers they stay blank because of the clearing above.
      txtNounyuCd.Text = PI_HdNew.NOUNYU_CD
      txtNounyuCd.Modified = False
      txtNounyuNm1.Text = PI_HdNew.NOUNYU_NM1
      txtNounyuNm2.Text = PI_HdNew.NOUNYU_NM2
      txtPostNo.Text = PI_HdNew.POST_NO
      txtAdr1.Text = PI_HdNew.ADR1
      txtAdr2.Text = PI_HdNew.ADR2

      txtTelNo.Text = PI_HdNew.TELNO
      txtFaxNo.Text = PI_HdNew.FAXNO

      ' Reads m_Toksk, so the customer record for this slip must already be loaded before this
      ' method runs.
      If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
        txtAdr3.Text = PI_HdNew.ADR3
        txtAdr4.Text = PI_HdNew.ADR4
        txtNounyuGotantou.Text = PI_HdNew.NOUNYU_GOTANTOU
      End If
      txtTikuCd.Text = PI_HdNew.TIKU_CD
      lblTikuNm.Text = PI_HdNew.TIKU_NM
      txtTokskTno.Text = PI_HdNew.TOKSK_TNO
      txtKenmei.Text = PI_HdNew.KENMEI

      If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
        'ShipVia
        m_Target.SHIP_VIA = PI_HdNew.SHIP_VIA
        ' m_Target keeps the text with its line breaks, while the label replaces each CRLF with a
        ' space.
        lblShipVia.Text = PI_HdNew.SHIP_VIA.Replace(vbCrLf, " ")
      Else
        m_Target.SHIP_VIA = ""
        lblShipVia.Text = ""
      End If

      If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
        'VesselName
        If PI_HdNew.VESSEL_NAME_TITLE.Replace(" ", "").ToLower = "trackingnumber" Then
          cboVesselNameTitle.SelectedIndex = 1
        Else
          cboVesselNameTitle.SelectedIndex = 0
        End If
        m_Target.VESSEL_NAME = PI_HdNew.VESSEL_NAME
        lblVessel.Text = PI_HdNew.VESSEL_NAME.Replace(vbCrLf, " ")
      Else
        cboVesselNameTitle.SelectedIndex = 0
        m_Target.VESSEL_NAME = ""
        lblVessel.Text = ""
      End If
      cboTuka.SelectedIndex = FK25_GetTukaIdx(m_TukaLst, PI_HdNew.TUKA_CD)
      ' The change handler is called directly so that whatever it does on a currency change also
      ' happens on load.
      cboTuka_SelectedIndexChanged(Nothing, Nothing)

      ' Currency is locked for domestic (Uti) customers.
      cboTuka.ReadOnly = (m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti)

      txtRate.Value = PI_HdNew.RATE
      ' Read-only only when m_Target.TUKA_CD is exactly "JPY". Note that this reads m_Target, not
      ' PI_HdNew.
      txtRate.ReadOnly = (m_Target.TUKA_CD = "JPY")

      txtTekiCd.Text = PI_HdNew.TEKI_CD
      txtTekiCd.Modified = False
      txtTekiNm1.Text = PI_HdNew.TEKI_NM1
      txtTekiNm2.Text = PI_HdNew.TEKI_NM2

      ' The radio buttons follow m_Target.GENKAKE_FL, not a value from PI_HdNew.
      SetRadGenkakeFl(m_Target.GENKAKE_FL)

      m_Target.MEMO = PI_HdNew.MEMO

      ' Trim makes a whitespace-only memo count as no memo.
      If m_Target.MEMO.Trim = "" Then
        btnMemo.Text = "メモ 無"
        btnMemo.BackColor = CtlDef.btnColorMemoOff
      Else
        btnMemo.Text = "メモ 有"
        btnMemo.BackColor = CtlDef.btnColorMemoOn
      End If

      ' CR and LF are replaced separately, so "a" CRLF "b" becomes "a  b", with two spaces.
      lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
      'ファイルパスはデータベースに登録されていたテキストをそのまま表示する。
      'UNCパスであれば、\\サーバー名等が返る
      'AzureであればHTTPSで返る
      lblFilePath.Text = PI_HdNew.FILE_PATH
      ' SubModeQuickEdit_2 may later overwrite this label and Tag with the WebReport file when a
      ' registration exists.
      lblFilePath.Tag = PI_HdNew.FILE_PATH

      RtnCode = 0
    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    End Try
    Return RtnCode
  End Function

  ''' <summary>
  ''' 指定行について、集計上欄の内内税から上欄の内内税を更新
  ''' </summary>
  ''' <param name="PI_idx">行番号</param>
  ''' <remarks></remarks>
  Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)

    ' Searches in list order and updates only the first entry whose KAZEI_CD and ZEIRIT both match
    ' saved tax line PI_idx. Only IKKATUZEI is replaced, and the element is assigned back into the
    ' list. When nothing matches, or the list is empty, nothing changes and no entry is added.
    ' PI_idx must be a valid index into m_TaxLineOldData.
    If g_TotalByZeirit.Count > 0 Then
      Dim UzwTotal As New typTotalByZeirit   '上欄のレイアウト

      For Cnt As Integer = 0 To g_TotalByZeirit.Count - 1
        UzwTotal = g_TotalByZeirit(Cnt)

        If UzwTotal.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso
           UzwTotal.ZEIRIT = m_TaxLineOldData(PI_idx).ZEIRIT Then
          UzwTotal.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
          g_TotalByZeirit(Cnt) = UzwTotal
          Return
        End If
      Next
    End If

  End Sub

  ''' <summary>
  ''' 指定行について、集計上欄の内内税の値値比較値から上欄の内内税を更新(値引き用)
  ''' </summary>
  ''' <param name="PI_idx">行番号</param>
  ''' <remarks></remarks>
  Private Sub Uwagaki_TotalByZeirit_Nebiki(ByVal PI_idx As Integer)
    ' Works the same way as Uwagaki_TotalByZeirit, but matches on the saved discount line PI_idx.
    ' It copies KIN, ZEIOFF and ZEI into the _Neb fields of the first matching entry.
    If g_TotalByZeirit.Count > 0 Then
      Dim UzwTotal As New typTotalByZeirit   '上欄のレイアウト

      For Cnt As Integer = 0 To g_TotalByZeirit.Count - 1
        UzwTotal = g_TotalByZeirit(Cnt)

        If UzwTotal.KAZEI_CD = m_NebikiLineOldData(PI_idx).KAZEI_CD AndAlso
           UzwTotal.ZEIRIT = m_NebikiLineOldData(PI_idx).ZEIRIT Then
          UzwTotal.KIN_Neb = m_NebikiLineOldData(PI_idx).KIN
          UzwTotal.ZEIOFF_Neb = m_NebikiLineOldData(PI_idx).ZEIOFF
          UzwTotal.ZEI_Neb = m_NebikiLineOldData(PI_idx).ZEI
          g_TotalByZeirit(Cnt) = UzwTotal
          Return
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' 画面の操作モードが新規入力２の場合は単価設定モードを入力１に戻す
  ''' 更新入力２の場合は更新モード入力１に移行する
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub SubModeInit()
    ' A non-empty message here is shown as a warning once focus has been set.
    Dim TmpMsg As String = ""               'メッセージ
    Dim objControl As Control = Nothing     'メッセージ表示後のフォーカス設定先

    Try
      ' Only Add_2, Edit_2 and Delete_2 change the mode. In any other mode the Finally block still
      ' moves focus to the next header control.
      Select Case m_Mode
        Case MyMode.Add_2
          '新規入力２の場合
          If btnF5.Enabled Then
            'F5キーボタンが有効な場合（＝回収日が未入力状態か、全プロパティにデータが存在し、税処理区分が編集可能な状態）、
            ' 　確認メッセージ「伝票内容を破棄して良いか？」をメッセージボックスにて表示
            If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
              ' Answering No keeps the current mode. Exit Sub still runs the Finally block, so
              ' focus moves to the next control in pnlHd.
              Exit Sub
            End If
          End If

          ' With manual numbering (Nyuryoku), focus goes to the order-number box. Otherwise it
          ' goes to the estimate-number box.
          SubChangeMode(MyMode.Add_1)
          If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
            objControl = txtJyuNo
          Else
            objControl = txtMitNo
          End If

        Case MyMode.Edit_2
          '更新入力２の場合
          If btnF5.Enabled Then
            '複写指定のまま初期表示へ戻る場合は確認メッセージを表示しない
            'F5キーボタンが有効な場合（＝回収日が未入力状態か、全プロパティにデータが存在し、税処理区分が編集可能な状態）、
            ' 　確認メッセージ「伝票内容を破棄して良いか？」をメッセージボックスにて表示
            If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
              Exit Sub
            End If
          End If

          SubChangeMode(MyMode.Edit_1)

          objControl = txtJyuNo

          ' When m_bAutoDenpyoBox is set, the form runs the same handler that a real F4 press in
          ' txtJyuNo would run.
          If m_bAutoDenpyoBox = True Then
            txtJyuNo_KeyDown(txtJyuNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
          End If

        ' Leaving delete stage 2 asks for no confirmation.
        Case MyMode.Delete_2
          '削除入力２の場合
          SubChangeMode(MyMode.Delete_1)
          objControl = txtJyuNo

          If m_bAutoDenpyoBox = True Then
            txtJyuNo_KeyDown(txtJyuNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
          End If

      End Select
    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      TmpMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    Finally
      Try
        If Not objControl Is Nothing AndAlso objControl.Enabled = True Then
          objControl.Focus()
        Else
          Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
        End If
        objControl = Nothing
      Catch ex As Exception
      End Try
      '異常終了時メッセージ
      If TmpMsg <> "" Then
        MessageBox.Show(TmpMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    End Try
  End Sub

  '*******************************************************************************
  '　機能：データ入力時に変数を初期化する関数
  '　引数：なし
  '　備考：
  '*******************************************************************************
  Private Sub HensuuClear_On_DataInput()

    ' Errors here are shown in this method and are not passed back. A caller such as
    ' SubModeQuickEdit_2 carries on after them.
    Dim TmpMsg As String = ""                '画面の初期化処理の中で発生するエラーメッセージ

    Try
      'コントロール初期化

      SetChildCtrlEnabled(pnlHd, True)      'ヘッダー部（コントロールが使用可）
      ' Controls are re-enabled before their Modified and Value state is reset below.
      ChangeEnabled_Panel(pnlGenkakeFl, True) '現掛区分
      txtNebiki.Enabled = True              '値引
      txtZeiSum.Enabled = True              '消費税額

      '全てのコントロールのModified,Value状態をクリア
      InitChildCtrlModified(pnlKey, pnlHd, pnlBd_Total)

      ' A value of -1 means no current grid cell.
      m_curRow = -1
      m_curCol = -1

      ' The active cell editor is hidden and released before the grid rows are removed.
      If Not m_curEditor Is Nothing Then
        m_curEditor.Hide()
        m_curEditor = Nothing
      End If

      spd1_Main.RowCount = 0                '明細部（スプレッド）

      '変数初期化
      m_GamenKyoka.Initialize()             '画面項目の入力可不可
      m_JyuNew.Initialize()                 '読込時点の伝票状態を保持
      m_TaxLineOldData.Clear()              '上欄の内内税情報
      m_NebikiLineOldData.Clear()           '上欄の内内値引き情報
      m_BdTotal.Initialize()                '明細合計
      g_TotalByZeirit.Clear()               '上欄合計一括外税＝請求時外税情報
      m_SyukkaByJMeiSeq.Clear()             '出荷指図情報（受注時、概要には受注の明細通番が設定されるため、更新時は受注通番で照合する）
      m_KanrenExist.Initialize()            '関連伝票の存在

      m_bCopyAddExMode = False              '伝票複写による新規作成モードでない
      ' An upper bound of 0 creates a one-element array, not an empty one.
      m_DoujiHtuSiji = New typDoujiHtuSiji(0) {} '配送日時同時指示：初期化

    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      TmpMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    Finally
      If TmpMsg <> "" Then
        '異常終了時メッセージ
        MessageBox.Show(TmpMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' 入力チェック：新規入力モード１から２へ移行する際に項目に入力されている内容で整合性を確認する
  ''' </summary>
  ''' <param name="PO_FocusCtl">エラーの場合のエラー項目へのフォーカス設定</param>
  ''' <param name="PO_ErrMsg">入力チェックエラーメッセージ</param>
  ''' <returns>終了コード： 0=正常、0以外=エラー</returns>
  ''' <remarks></remarks>
  Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
    ' Stays -255 on every failure, including when the user declines to reuse an existing order
    ' number, a case that sets no message.
    Dim RtnCode As Integer = -255       '終了コード
    Dim iRet As Integer                 '正常終了時のResult
    Dim DenpyoLst As New List(Of CLS_D06_Jyu.gtypJyuHd)
    Dim MitInfo As New CLS_D01_Mit.gtypMitHd
    MitInfo = Nothing

    Try
      PO_FocusCtl = Nothing
      PO_ErrMsg = ""

      '運用情報取得
      FK01_GetUnyoInfoComm(PO_ErrMsg)

      ' With manual numbering, the order number is required and is searched as a range from that
      ' number to itself. A return of 15 means it is not in use. A return of 0 asks the user
      ' whether to continue, with No as the default button. Any other code stops with the callee's
      ' message.
      If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
        '受注Noを入力するタイプの場合、
        '存在チェック
        If txtJyuNo.Text = "" Then
          PO_FocusCtl = txtJyuNo
          PO_ErrMsg = "受注Noを入力して下さい。"
          Exit Try
        End If
        '受注Noが既存であればメッセージによる確認
        With m_clsJyu.m_Joken
          .Initialize()
          .JyuNo_Fr = txtJyuNo.Text
          .JyuNo_To = txtJyuNo.Text
        End With
        iRet = m_clsJyu.GetDenpyoLst(DenpyoLst, PO_ErrMsg, True)
        If iRet = 15 Then
          '対象のデータが存在しない場合（正常）
        Else
          If iRet = 0 Then
            '存在する場合
            If MessageBox.Show("入力された受注Noは既に存在していますが、" & vbCr & vbLf _
                             & "この受注Noで新規伝票の作成を続行しますか？" _
                             , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                             , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
              '処理続行
            Else
              PO_FocusCtl = txtJyuNo
              Exit Try
            End If
          Else
            '終了
            Exit Try
          End If
        End If
      End If

      ' MDATA_NO 0 means a plain new slip. A non-zero value is the number of the estimate to copy
      ' from.
      If m_Target.MDATA_NO = 0 Then
        '複写ではない場合
        '存在チェック
        If txtTokskCd.Text = "" Then
          PO_FocusCtl = txtTokskCd
          PO_ErrMsg = "得意先コードを入力して下さい。"
          Exit Try
        End If
        ' The search uses the All filter, so an inactive customer is still found and then rejected
        ' below with a specific message. A return of 15 means the customer is not found. Other
        ' codes stop with no message set here.
        iRet = GetTokskStruct(txtTokskCd.Text, "", MstDef.defFindSiyoKbn.All)
        If iRet <> 0 Then
          PO_FocusCtl = txtTokskCd
          If iRet = 15 Then
            PO_ErrMsg = "入力された得意先コードは存在しません。"
          End If
          Exit Try
        End If
        '不整合が無いかのチェック
        With m_Toksk
          txtTokskCd.Text = Trim(.CD)
          txtTokskCd.Modified = False
        End With
        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
          PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf _
             & "得意先登録で使用区分の設定を変更して下さい。"
          Exit Try
        End If
        ' A customer whose closing type is Tudo cannot be used with TAX_PROC_FL 0, which the
        ' message calls billing-time external tax.
        If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso m_Target.TAX_PROC_FL = 0 Then
          PO_FocusCtl = cboTaxProcFl
          PO_ErrMsg = "指定された得意先は締切形式が都度請求のため、税処理区分を請求時外税にすることはできません。"
          Exit Try
        End If
        ' When TAX_PROC_FL is 0, a customer with Cash is switched to Kake. In every other case the
        ' customer's GENKAKE_FL is copied as it is.
        With m_Target
          If .TAX_PROC_FL = 0 Then
            If m_Toksk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
              .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Else
              .GENKAKE_FL = m_Toksk.GENKAKE_FL
            End If
          Else
            .GENKAKE_FL = m_Toksk.GENKAKE_FL
          End If
        End With

        ' The base dates are reset from the default slip date. The copy path does the same.
        ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, False, False, False, False)
      Else
        '複写の場合

        '複写元の見積情報取得
        iRet = m_clsMit.GetOneDenpyo(m_Target.MDATA_NO, MitInfo, PO_ErrMsg, False)
        ' A return of 15 reports a missing estimate. Other non-zero codes keep the message the
        ' callee put in PO_ErrMsg.
        If iRet <> 0 Then
          PO_FocusCtl = txtMitNo
          If iRet = 15 Then
            PO_ErrMsg = "入力された見積Noは存在しません。"
            Exit Try
          Else
            '上記以外はエラーメッセージ表示して処理終了
            Exit Try
          End If
        End If
        ' Only an estimate in the Mitumori state can be copied.
        If MitInfo.MIT_STATE <> FKDef.genmMitState.Mitumori Then
          PO_FocusCtl = txtMitNo
          PO_ErrMsg = "入力された見積Noは状況が「見積」になっていません。"
          Exit Try
        End If

        ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, False, False, False, False)
        '----------------------------------------------
        ' 見積Noからコピーして新規入力の場合
        '----------------------------------------------
        '得意先情報は見積情報から取得
        '使用区分の存在チェックは無くてもよいかもしれない（運用上新規入力用の得意先を追加する事は運用上起き得るため、チェックする）
        iRet = GetTokskStruct(MitInfo.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
        ' This search accepts only active customers. A return of 15 is reported as a system error
        ' naming the estimate's customer code.
        If iRet <> 0 Then
          PO_FocusCtl = txtTokskCd
          If iRet = 15 Then
            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf _
              & "指定見積伝票の得意先コード（" & MitInfo.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf _
              & "処理を続行できません"
          End If
          Exit Try
        End If
        'すべてのデータから前後のスペースをカット(コントロールのプロパティは空白の場合に NULLでは無く ""が入る)
        With m_Toksk
          txtTokskCd.Text = Trim(.CD)        'コード
          txtTokskCd.Modified = False
        End With
        'データコピー（複写）後の不整合が無いかのチェック
        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
          PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf _
             & "得意先登録で使用区分の設定を変更して下さい。"
          Exit Try
        End If
        If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso m_Target.TAX_PROC_FL = 0 Then
          PO_FocusCtl = cboTaxProcFl
          PO_ErrMsg = "指定された得意先は締切形式が都度請求のため、税処理区分を請求時外税にすることはできません。"
          Exit Try
        End If
        With m_Target
          If .TAX_PROC_FL = 0 Then
            If m_Toksk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
              .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Else
              .GENKAKE_FL = m_Toksk.GENKAKE_FL
            End If
          Else
            .GENKAKE_FL = m_Toksk.GENKAKE_FL
          End If
          ' Unlike the plain path, the copy path also sets the currency from the customer.
          .TUKA_CD = m_Toksk.TUKA_CD
        End With

        ' 複写時は見積Noをキーに，見積情報読込

        '見積データから受注データへの変換
        iRet = MakeJyuData_From_MitData(MitInfo, m_JyuNew, PO_ErrMsg)
        ' The estimate is converted into m_JyuNew first. Its discount lines are then pulled out of
        ' the detail list into the discount data.
        If iRet <> 0 Then
          PO_FocusCtl = txtMitNo
          Exit Try
        End If
        '見積データ読み込みの場合、明細行に上欄の値引きも読み込み
        iRet = PullOutNebikiInfoFromBdList_Mit(PO_ErrMsg)
        If iRet <> 0 Then
          PO_FocusCtl = txtMitNo
          Exit Try
        End If
      End If

      '============================================================================================================

      '-----------------------------------------------------------------------
      'スプレッドの明細ロウ操作時のデフォルトセット時、値が入っている場合は
      '第1要素にコピーされる。
      '-----------------------------------------------------------------------
      With m_FK08UriTnkArg
        '売単価取得関数引数項目へのデータセット
        .TOKSK_CD = m_Toksk.CD                            '得意先コード
        ' These fields feed the selling-price lookup used when grid rows get default values. The
        ' DenUti tax type gives the Komi tax type, and every other value gives Nuki.
        .TKA_SYURUI = m_Toksk.TKA_SYURUI                  '適用単価種類
        .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE            '適用単価掛率
        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
          '請求時内税の場合
          .ZeiType = FK08.FK08ZeiType.Komi                '税区分
        Else
          '上記以外の場合
          .ZeiType = FK08.FK08ZeiType.Nuki                '税区分
        End If
        .TAX_HSU_FL = m_Toksk.TAX_HSU_FL                  '消費税転嫁方式区分（得意先マスタ）
        .KNG_HSU_FL = m_Toksk.KNG_HSU_FL                  '金額端数処理区分（得意先マスタ）
        .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN     '特品単価設定区分(運用情報）
      End With

      ' Reached only when every check above has passed.
      RtnCode = 0
    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    End Try
    Return RtnCode
  End Function

#End Region

End Class
