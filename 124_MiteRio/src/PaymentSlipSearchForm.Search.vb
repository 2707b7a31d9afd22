' Drives a payment-slip search screen. It restores and saves grid column widths in an ini section,
' resets and checks the filter controls, copies them into m_JokenFk03Sha, has
' FK03Sha.MakeSqlRead_FK03Sha build m_sSql, and runs the query on the SearchWorker background
' worker. SearchData disables the form and starts the worker. bgwKnsk_DoWork fills _dataSet, and
' bgwKnsk_RunWorkerCompleted copies its first table into spd1_Main row for row and re-enables the
' form. SelectData and DenpyoHyouji depend on grid row indexes matching _dataSet.Tables(0) row
' indexes. m_sBgErrMsg carries error text from both worker threads back to the UI thread.
Option Explicit On

Imports MiteRio.FK03Sha

Partial Public Class PaymentSlipSearchForm
  Inherits System.Windows.Forms.Form

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Sub RestoreColWidth()
    '   機能：      画面のグリッドでの列幅を復元する
    '
    '   引数：      なし
    '
    '   機能説明：  
    '
    '   備考：      
    '-------------------------------------------------------------------------------

    Dim sErrMsg As String = ""
    ' sTemp receives the raw ini value. A missing entry, a non-numeric entry, or one below
    ' C_DISPCOL_WIDTH_MIN leaves the column at its current width.
    Dim sTemp As String = ""

    Try
      With spd1_Main
        ' Columns 0 to 10 are the eleven columns filled by bgwKnsk_RunWorkerCompleted. Hidden
        ' columns are skipped here, although SaveColWidth still writes them.
        For ii As Integer = 0 To 10
          If .Columns(ii).Visible Then
            ' The key is "ColWidth_" plus the name of the colIdx_FK03Sha member for the index, the
            ' same key SaveColWidth writes. AndAlso short-circuits, so CInt is reached only after
            ' IsNumeric passes.
            If (Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(ii, FK03Sha.colIdx_FK03Sha).ToString, sTemp) = Com01Def.Com01Err.Ok) _
              AndAlso IsNumeric(sTemp) AndAlso (CInt(sTemp) >= C_DISPCOL_WIDTH_MIN) Then
              .Columns(ii).Width = CInt(sTemp)
            End If
          End If
        Next ii
      End With

    Catch ex As Exception
      ' The message joins the exception text with the type and method name from frame 0 of a fresh
      ' StackTrace, which is this method. It is shown in Finally.
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      ' The message box appears only after an exception. A failed or out-of-range ini read just
      ' skips that column silently.
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    End Try

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Sub SaveColWidth()
    '   機能：      画面のグリッドでの列幅を保存する
    '
    '   引数：      なし
    '
    '   機能説明：  
    '
    '   備考：      
    '-------------------------------------------------------------------------------

    With spd1_Main
      ' All eleven widths are written, visible or not, with no Try block, so an exception here
      ' reaches the caller.
      For ii As Integer = 0 To 10
        Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(ii, FK03Sha.colIdx_FK03Sha).ToString, .Columns(ii).Width)
      Next ii
    End With

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
    '   機能：      絞込み条件パネル(2段目)を表示する／非表示にする
    '
    '   引数：      PI_IsDisp     (I  ) True / False
    '
    '   機能説明：  
    '
    '   備考：      
    '-------------------------------------------------------------------------------
    With pnlJoken2
      ' The group box height must follow the panel state. m_nGrpJoken2Height_Disp is the value
      ' ShrinkJoken2Panel computes, so that sizing should happen before the panel is shown.
      If PI_IsDisp Then
        '------------------------------------------------------<< 表示する場合 >>-+
        .Enabled = True
        .Visible = True
        'Panelごとグループヘッダーの高さ調整
        grpJoken2.Height = m_nGrpJoken2Height_Disp
        ' The F8 button caption flips between minus when the panel is open and plus when it is
        ' closed.
        btnSyousai.Text = "－(F8)"
        ' m_IsDispJoken2 is read by SearchData, which opens the panel before focusing a control
        ' inside it that failed validation.
        m_IsDispJoken2 = True

      Else
        '------------------------------------------------------<< 非表示にする場合 >>-+
        .Enabled = False
        .Visible = False
        'Panelごとグループヘッダーの高さ調整
        grpJoken2.Height = m_nGrpJoken2Height_Hide
        btnSyousai.Text = "＋(F8)"
        m_IsDispJoken2 = False

      End If
    End With

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Sub InitJoken()
    '   機能：      絞込み条件を初期化する
    '
    '   引数：      なし
    '
    '   機能説明：  
    '
    '   備考：      
    '-------------------------------------------------------------------------------

    Dim sErrMsg As String = ""

    Try
      '----------------------------------------<<請求先>>-+
      With txtSirskCd
        ' CdCheck is called after blanking the code so the control re-evaluates its now empty
        ' value. The same pattern follows for the department, staff and input-person codes.
        .Text = ""
        .CdCheck()
      End With

      '----------------------------------------<<伝票No範囲指定>>-+
      txtDenNo_Fr.Text = ""
      txtDenNo_To.Text = ""

      '----------------------------------------<<支払日範囲指定>>-+
      txtDenYmd_Fr.Text = m_sSearchYmd_1_Def
      ' Unlike the slip number range, which is cleared, the payment date range goes back to the
      ' stored defaults m_sSearchYmd_1_Def and m_sSearchYmd_2_Def.
      txtDenYmd_To.Text = m_sSearchYmd_2_Def

      '----------------------------------------<<最終更新日時起点>>-+
      txtLastChgYmd_Fr.Text = ""

      '----------------------------------------<<処理完了ﾃﾞｰﾀを含む>>-+
      If m_InitialCond.Default_LogData = FK03Sha.genmFK03ShaInitialCond_LogData.Include Then
        ' Any Default_LogData value other than Include selects the Declude radio button.
        radLogData_Include.Checked = True
      Else
        radLogData_Declude.Checked = True
      End If

      '----------------------------------------<<事業>>-+
      If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
        ' In login-business mode the combo entry matching gstrInpJigyou is selected. Otherwise
        ' index 0 is used, which ErrCheck_Joken treats as no business filter.
        FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)
      Else
        cboJigyou.SelectedIndex = 0
      End If

      '----------------------------------------<<部課>>-+
      With txtBukaCd
        .Text = ""
        .CdCheck()
      End With

      '----------------------------------------<<担当>>-+
      With txtTanCd
        .Text = ""
        .CdCheck()      '担当名() = スペース
      End With

      '----------------------------------------<<摘要を含む>>-+
      txtTekiNm_Like.Text = ""

      '----------------------------------------<<伝区>>-+
      cboDenku.SelectedIndex = 0

      '----------------------------------------<<口座区分>>-+
      cboKoza.SelectedIndex = 0

      '----------------------------------------<<手形NO>>-+
      txtTegNo.Text = ""

      '----------------------------------------<<手形期日>>-+
      txtTegYmd.Text = ""

      '----------------------------------------<<備考を含む>>-+
      txtBikou_Like.Text = ""

      '----------------------------------------<<マーク>>-+
      chkMarkAri.Checked = True
      ' Both boxes checked means MARK_on and MARK_off are both True, so marked and unmarked slips
      ' both pass.
      chkMarkNasi.Checked = True

      '----------------------------------------<<入力者>>-+
      With txtInpmanCd
        .Text = ""
        .CdCheck()
      End With

      '----------------------------------------<<並順-項目>>-+
      radSortField_ChgYmd.Checked = True

      '----------------------------------------<<並順-指向>>-+
      radSortOrder_Desc.Checked = True

    Catch ex As Exception
      ' The same exception-to-message pattern as RestoreColWidth, shown with the Exclamation icon.
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
    End Try

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) _
    As Integer
    '   機能：      絞込み条件パネル(2段目)のサイズを調整する
    '
    '   引数：      PO_ErrMsg   (O  ) エラーメッセージ
    '
    '   機能説明：  
    '
    '   備考：      パネルの含有物のVisiblePropertyを利用して表示条件を切り替えるタイプの
    '                 画面の場合、絞込み条件パネル(2段目)のサイズが固定ではなく可変になる。
    '               この場合、利用中の絞込み条件だけをシュリンクして表示する。
    '               非表示条件のものは(nested)Panel.Visible = False, Enabled = Falseとする。
    '               ※Controlの表示／非表示にVisible Property を利用しない場合、Visible 内の
    '                 処理は見直し必要。
    '-------------------------------------------------------------------------------
    ShrinkJoken2Panel = CInt(Com01Def.Com01Err.Err)
    ' The return value stays Err until both passes finish. Errors go to PO_ErrMsg only; nothing is
    ' shown here, so the caller must display them.
    PO_ErrMsg = ""

    Dim objCtl As Control = New Control
    Dim objSubCtl As Control = New Control
    ' bAnyVisible is reset for each nested panel before its children are scanned.
    Dim bAnyVisible As Boolean
    Dim nMaxYofSubContrlsBottomLine As Integer = 0

    Try
      '
      '---------------------------------------------< 不可視Panel全般 を Refine -->--[ nested Panel ]-+
      For Each objCtl In pnlJoken2.Controls
        ' Only direct children whose runtime type name is exactly "Panel" are examined. A control
        ' of a type derived from Panel has a different name and is ignored by both passes.
        If objCtl.GetType.Name = "Panel" Then
          bAnyVisible = False

          ' A nested panel counts as in use as soon as one of its own children reports Visible
          ' True.
          For Each objSubCtl In objCtl.Controls
            If objSubCtl.Visible Then
              bAnyVisible = True
              Exit For
            End If
          Next

          If Not bAnyVisible Then
            objCtl.Enabled = False
            ' Collapsing to height 0 does not move sibling panels. It only stops this panel from
            ' reaching below its Top in the bottom-line scan that follows.
            objCtl.Height = 0
          End If
        End If
      Next

      '---------------------------------------------< 残った表示可能なPanel の最下段位置を取得 -->-+
      With pnlJoken2
        ' Every Panel child, collapsed or not, contributes Top + Height, and the maximum plus 24
        ' becomes m_nGrpJoken2Height_Disp. Example: panels spanning 0 to 30 and 30 to 60, plus one
        ' at Top 60 collapsed to 0, give a maximum of 60 and a group height of 84.
        For Each objCtl In .Controls

          If objCtl.GetType.Name = "Panel" Then
            With objCtl
              If (.Top + .Height) > nMaxYofSubContrlsBottomLine Then
                nMaxYofSubContrlsBottomLine = (.Top + .Height)
              End If
            End With
          End If

        Next
      End With

      'Panelごとグループヘッダーの高さ調整
      m_nGrpJoken2Height_Disp = nMaxYofSubContrlsBottomLine + 24
      '------------------------------------------------------------------------------------------<<<
      ShrinkJoken2Panel = CInt(Com01Def.Com01Err.Ok)

    Catch ex As Exception
      ' Any exception leaves the return value at Err with the message in PO_ErrMsg, and
      ' m_nGrpJoken2Height_Disp keeps its previous value.
      Dim objStackTrace As New StackTrace
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
    End Try

  End Function
  '-----------------------------------------------------------------<< Function End >>-+

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control _
                                    , ByRef PO_ErrMsg As String) _
    As Integer
    '   機能：      絞込み条件を取得し内容をチェックする
    '
    '   引数：      PO_FocusCtl      (O  ) エラーコントロール NOTHING:エラー無し
    '               PO_ErrMsg        (O  ) エラーメッセージ ("":エラー無し)
    '
    '   機能説明：
    '
    '   備考：
    '-------------------------------------------------------------------------------

    ErrCheck_Joken = CInt(Com01Def.Com01Err.Err)

    Try
      ' Outputs are reset first, so Nothing and "" reliably mean no error, even when a check
      ' returns early.
      PO_FocusCtl = Nothing
      PO_ErrMsg = ""
      '----------------------------------------------------------------<<前後の空白を削除>>-+
      With txtSirskCd : .Text = .Text.Trim : End With
      With txtBukaCd : .Text = .Text.Trim : End With
      With txtTanCd : .Text = .Text.Trim : End With
      With txtTekiNm_Like : .Text = .Text.Trim : End With
      With txtTegNo : .Text = .Text.Trim : End With
      With txtBikou_Like : .Text = .Text.Trim : End With
      With txtInpmanCd : .Text = .Text.Trim : End With

      '-----------------------------------------------------------------<< 伝票No範囲指定 >>-+
      If Not (txtDenNo_Fr.Text = "" OrElse txtDenNo_To.Text = "") Then
        ' The range is checked only when both ends are filled. The ends are compared as integers,
        ' so "9" to "10" passes while "120" to "35" fails with focus on the To box. Non-numeric
        ' text makes CInt throw, and the exception text is returned instead.
        If CInt(txtDenNo_Fr.Text) > CInt(txtDenNo_To.Text) Then
          PO_ErrMsg = "伝票Noの範囲指定が不正です。"
          ' ErrCheck_Joken still holds Err at this point, so Return reports failure.
          PO_FocusCtl = txtDenNo_To : Return ErrCheck_Joken
        End If
      End If

      '-----------------------------------------------------------------<< 支払日範囲指定 >>-+
      If Not (Trim(txtDenYmd_Fr.Text) = "" OrElse Trim(txtDenYmd_To.Text) = "") Then
        ' This is a string comparison. It orders dates correctly only when both values share the
        ' same fixed-width, year-first layout.
        If (txtDenYmd_Fr.Text > txtDenYmd_To.Text) Then
          PO_ErrMsg = "支払日の範囲指定が不正です。"
          PO_FocusCtl = txtDenYmd_To : Return ErrCheck_Joken
        End If
      End If

      '--------------------------------------------------<<ここまで来れば、ChkOK>>-+
      With m_JokenFk03Sha
        ' Initialize runs before filling, so fields left unset, such as BusinessCode when no
        ' business is chosen, get their initialized values rather than those of the previous
        ' search.
        .Initialize()

        '-------------------------------------------< 条件設定 Controls→Struct >>-+
        .DEN_NO_from = txtDenNo_Fr.Text
        .SlipNoTo = txtDenNo_To.Text
        .DEN_YMD_from = txtDenYmd_Fr.Text
        .SlipDateTo = txtDenYmd_To.Text
        .SIRSK_CD = Trim(txtSirskCd.Text)
        .LastChgYmd_from = txtLastChgYmd_Fr.Text
        ' Combo index 0 means no filter. Any other entry supplies its code through the selected
        ' item's Tag.
        If cboJigyou.SelectedIndex > 0 Then
          .BusinessCode = Trim(cboJigyou.SelectedItem.Tag)
        End If
        .BUKA_CD = Trim(txtBukaCd.Text)
        .TAN_CD = Trim(txtTanCd.Text)
        .TEKI_NM_like = Trim(txtTekiNm_Like.Text)
        .INPMAN = Trim(txtInpmanCd.Text)
        If cboDenku.SelectedIndex > 0 Then
          .DENKU_CD = Trim(cboDenku.SelectedItem.Tag)
        End If
        If cboKoza.SelectedIndex > 0 Then
          .AccountCode = Trim(cboKoza.SelectedItem.Tag)
        End If
        .BillNo = Trim(txtTegNo.Text)
        .BillDate = Trim(txtTegYmd.Text)
        .BIKOU_like = Trim(txtBikou_Like.Text)
        .MARK_on = chkMarkAri.Checked
        .MARK_off = chkMarkNasi.Checked

        '--------------------------------------------------------< 上位指定時のTopN >>-+
        If gunyDEN_SEARCH_TOP = 0 Then
          ' Only a flag is stored: True when gunyDEN_SEARCH_TOP is non-zero. The count itself is
          ' not copied into the structure here.
          .topN = False
        Else
          .topN = True
        End If


        '--------------------------------------------------------< 処理完了データを含む >>-+
        .LogData_Include = radLogData_Include.Checked

        '--------------------------------------------------------< 並順-項目 >>-+
        If radSortField_DenYmd.Checked Then
          ' DenYmd maps to SlipDate and ChgYmd to ChangeDate. Any other radio state falls back to
          ' SlipNo.
          .SortField = genmFK03ShaSort.SlipDate
        ElseIf radSortField_ChgYmd.Checked Then
          .SortField = genmFK03ShaSort.ChangeDate
        Else
          .SortField = genmFK03ShaSort.SlipNo
        End If

        '--------------------------------------------------------< 並順-指向 >>-+
        If radSortOrder_Desc.Checked Then
          ' A checked Desc radio gives SortAsc False; anything else gives ascending.
          .SortAsc = False
        Else
          .SortAsc = True
        End If

      End With
      ' Ok is set only after every field has been copied. An exception part way through leaves Err
      ' and a partly filled structure.
      ErrCheck_Joken = CInt(Com01Def.Com01Err.Ok)

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
    End Try

  End Function
  '-----------------------------------------------------------------<< Function End >>-+

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
    '   機能：      検索＆結果表示を行う
    '
    '   機能説明：  
    '
    '   備考：      
    '-------------------------------------------------------------------------------
    Dim sErrMsg As String = ""
    ' objFocusCtlAfter receives the control ErrCheck_Joken blames, and Finally moves focus to it.
    Dim objFocusCtlAfter As Control = Nothing
    ' The Finally cleanup runs only while this is False. Once the worker is running,
    ' bgwKnsk_RunWorkerCompleted takes over re-enabling the form.
    Dim BG_Worker_Launched As Boolean = False

    Try
      ' The form stays disabled for the whole search. It is re-enabled either in Finally below, if
      ' the worker never started, or at the end of bgwKnsk_RunWorkerCompleted.
      Me.Enabled = False

      '-----------------------------------------------------------------<< CLEAR Grid Rows >>-+
      m_RefreshOnly_On_Knsk = PI_RefreshOnly
      ' The refresh flag is stored in a field because bgwKnsk_RunWorkerCompleted reads it to keep
      ' the previously active row.
      spd1_Main.RowCount = 0

      '---------------------------------------------< 再表示処理の場合は抽出条件のEditCheckスキップ -->-+
      If m_RefreshOnly_On_Knsk = False Then
        '----------------------------------------------------------------------<< Check Joken >>-+
        If ErrCheck_Joken(objFocusCtlAfter, sErrMsg) <> Com01Def.Com01Err.Ok Then
          ' Exit Sub inside Try still runs Finally, which re-enables the form, clears the grid,
          ' shows sErrMsg and focuses the failing control.
          Exit Sub
        End If

        '--------------------------------------------------------------------------------------<<
        If FK03Sha.MakeSqlRead_FK03Sha(m_sSql, sErrMsg) <> Com01Def.Com01Err.Ok Then
          ' MakeSqlRead_FK03Sha writes m_sSql, which DoWork executes. In refresh mode both steps
          ' are skipped and the last m_sSql is reused. Finally blanks it after any failure.
          Exit Sub
        End If

      End If

      '-----------------------------------------------------------------<< SEARCH件数制限 >>-+
      If gunyDEN_SEARCH_TOP = 0 Then
        lblSrsrchTop.Text = ""
      Else
        ' The "#,##0" format adds thousands separators, so a limit of 1000 is shown as "1,000".
        lblSrsrchTop.Text = "上位" & gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
      End If

      '-----------------------------------------------------------------<< Dispose DataSet >>-+
      If _dataSet IsNot Nothing Then
        ' The previous DataSet is disposed and replaced before the worker starts, so DoWork fills
        ' a fresh, empty DataSet.
        _dataSet.Dispose()
        _dataSet = Nothing
      End If

      '-----------------------------------------------------------------<< 新DS生成 >>-+
      _dataSet = New DataSet

      '-----------------------------------------------------------------<<BackGround Worker Launch>>-+
      SearchWorker.RunWorkerAsync()
      ' The flag is set only after RunWorkerAsync returns. If that call throws, for example
      ' because the worker is still busy, Finally performs the cleanup.
      BG_Worker_Launched = True

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      ' Reached on validation failure, SQL failure or an exception before launch. The grid,
      ' DataSet, SQL and Select button are reset so no stale result can be selected.
      If BG_Worker_Launched = False Then
        '-----------------------------------------------------------------<< CLEAR Grid Rows >>-+
        Try
          spd1_Main.RowCount = 0
          _dataSet = Nothing
          m_sSql = ""
          btnSelect.Enabled = False
        Catch ex As Exception
        End Try

        Me.Enabled = True

        Try
          If Not objFocusCtlAfter Is Nothing Then
            ' Controls whose parent's name begins with "pnlJoken2" sit in the collapsible second
            ' filter panel, so that panel is opened first to let the control take focus. Any error
            ' here is swallowed by the empty Catch.
            If objFocusCtlAfter.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
              If m_IsDispJoken2 = False Then
                Call DispJoken2(True)
              End If
            End If

            ' Focus is attempted only on an enabled control.
            If objFocusCtlAfter.Enabled Then
              objFocusCtlAfter.Focus()
            End If
          End If
          objFocusCtlAfter = Nothing

        Catch ex As Exception
        End Try

        If sErrMsg <> "" Then
          MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
      End If

    End Try

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
    '   機能：      入力されている伝票をすべて選択、またはすべて選択解除
    '
    '   機能説明：  
    '
    '   備考：      
    '-------------------------------------------------------------------------------

    Dim sErrMsg As String = ""

    Try
      With spd1_Main
        If PI_Select Then
          ' Selection is cleared before adding, so selecting all never stacks on an earlier
          ' selection.
          .Models.Selection.ClearSelection()
          If .RowCount > 0 Then
            ' A single range from row 0, column 0 spanning RowCount rows and ColumnCount columns
            ' covers the whole sheet. With no rows, nothing is added.
            .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
          End If
        Else
          .Models.Selection.ClearSelection()
        End If
      End With

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
    End Try

  End Sub

  '   F U N C T I O N  +-----------------------------------------------------------------+
  Private Sub SelectData()
    '   機能：      表示中のデータを選択する
    '
    '   機能説明：  参照モード = CanMultiSelect で処理分岐
    '                 単一選択 → 選択行が画面の主役行。
    '                 追加選択 → 行数が_dataSet.Tables(0)行との対応関係
    '
    '   備考：      
    '-------------------------------------------------------------------------------

    Dim sErrMsg As String = ""
    ' typWork is refilled by SetToStruct for each row before being added to the list.
    Dim typWork As PaymentSlipRow = Nothing

    Try
      '-----------------------------------------------------------<< 選択情報の前処理 >>-+
      FK03Sha.m_SansyoInfo.SelectedList.Clear()

      '-----------------------------------------------------------<< 選択情報の生成 >>-+
      If m_InitialCond.CanMultiSelect Then
        With spd1_Main
          ' With no data or no selection, Exit Try leaves SelectedList empty, so the form stays
          ' open below.
          If _dataSet Is Nothing _
              OrElse _dataSet.Tables.Count = 0 _
              OrElse _dataSet.Tables(0).Rows.Count = 0 _
              OrElse .SelectionCount = 0 Then
            Exit Try
          End If
          ' GetSelections returns one CellRange per selected block. Ctrl-selected blocks arrive as
          ' separate ranges.
          Dim arySel() As FarPoint.Win.Spread.Model.CellRange = .GetSelections

          For ii As Integer = 0 To arySel.Length - 1
            With arySel(ii)
              ' Each range covers rows Row to Row + RowCount - 1, so a range starting at row 3
              ' with RowCount 2 yields rows 3 and 4. A row lying in two overlapping ranges is
              ' added once per range.
              For jj As Integer = .Row To .Row + .RowCount - 1
                ' The grid index is used directly as the table index because
                ' bgwKnsk_RunWorkerCompleted writes table row i to grid row i.
                FK03Sha.SetToStruct(_dataSet.Tables(0).Rows(jj), typWork)
                FK03Sha.m_SansyoInfo.SelectedList.Add(typWork)
              Next
            End With
          Next
        End With

      Else
        With spd1_Main
          If _dataSet Is Nothing _
              OrElse _dataSet.Tables.Count = 0 _
              OrElse _dataSet.Tables(0).Rows.Count = 0 _
              OrElse .ActiveRowIndex < 0 Then
            Exit Try
          End If
          ' In single-select mode only the active row is taken, whatever else is highlighted.
          FK03Sha.SetToStruct(_dataSet.Tables(0).Rows(.ActiveRowIndex), typWork)
          FK03Sha.m_SansyoInfo.SelectedList.Add(typWork)
        End With

      End If

      ' IsSelected is set and the form closed only when at least one row was collected. An empty
      ' result leaves the form open with IsSelected untouched.
      If FK03Sha.m_SansyoInfo.SelectedList.Count > 0 Then
        FK03Sha.m_SansyoInfo.IsSelected = True
        Me.Close()
      End If

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
    End Try

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  Private Sub DenpyoHyouji()
    '   機能：      支払参照(支払伝票入力)の起動開始
    '
    '   備考：      
    '-------------------------------------------------------------------------------
    Dim sErrMsg As String = ""
    ' nRet holds each step's status. The meaning of its sign is defined by each called routine, as
    ' the Select Case below shows.
    Dim nRet As Integer
    Dim sCallExeNm As String = ""
    Dim sArg As String = ""
    Dim sTanCd As String = ""
    Dim sTanNm As String = ""
    ' These three flags record how far the launch got, so Finally undoes only what was actually
    ' done.
    Dim IsKidouChuRegist As Boolean = False
    Dim IsShikakuTorikomi As Boolean = False
    Dim IsProcComp As Boolean = False
    Dim hWnd As IntPtr
    Dim sDataNo As String = ""

    Try
      ' The form stays disabled on success. Only the Finally failure path re-enables it here.
      Me.Enabled = False

      '-----------------------------------------------------------------<< 選択行の情報抽出 >>-+
      If _dataSet Is Nothing _
          OrElse _dataSet.Tables.Count = 0 _
          OrElse _dataSet.Tables(0).Rows.Count = 0 _
          OrElse spd1_Main.ActiveRowIndex < 0 Then
        Exit Try
      End If
      With _dataSet.Tables(0).Rows(spd1_Main.ActiveRowIndex)
        ' DATA_NO of the active row becomes the last launch argument.
        sDataNo = CStr(.Item("DATA_NO"))
      End With

      '-----------------------------------------------------------------<< プロセス起動情報取得 >>-+
      Com05_PathBuild(gstrExeDirNm, C_SHADSP_EXENAME, sCallExeNm)

      '-----------------------------------------------------------------<< 起動引数を構築 >>-+
      '起動引数のフォーマットについては 『シャドウシステム向け引数仕様.xlsx』参照
      sArg = gstrKaiCd & _
               " " & gstrInpMan & _
               " " & gstrTanmatu & _
               " " & gstrTanmatuName & _
               " " & 0 & _
               " " & sDataNo  '229伝票戻りNoを追加

      '-----------------------------------------------------------------<< ２重起動チェック >>-+
      nRet = CheckHyojiPG(C_SHADSP_PGID, "支払参照", "詳細表示", sErrMsg)
      ' A non-OK check aborts the launch, keeping the message CheckHyojiPG put in sErrMsg.
      If nRet <> Com01Def.Com01Err.Ok Then
        Exit Try
      End If

      '-----------------------------------------------------------------<< 本画面をTOP >>-+
      hWnd = Me.Handle
      nRet = FK01_FncToTopGamen(hWnd, sErrMsg)
      ' A negative result aborts the launch; any other value continues.
      If nRet < 0 Then
        '本画面からTOPに移行できない不具合発生
        Exit Try
      Else
        '正常に移行
      End If

      '-----------------------------------------------------------------<< プログラムの起動禁止設定 >>-+
      nRet = FK01_FncEntry_PGID(C_SHADSP_PGID, sTanCd, sTanNm, sErrMsg, False)
      ' A positive result means another terminal holds the registration, and its name arrives in
      ' sTanNm. A negative result means failure. Zero means this terminal is now registered.
      Select Case nRet
        Case Is > 0
          '他ユーザーが起動中
          sErrMsg = "他の端末で 『" & sTanNm & "』 が起動されているため、" & vbCrLf &
                        "この端末で 『支払参照』 を起動することはできません。"
          Exit Try
        Case Is < 0
          '異常終了
          Exit Try
      End Select

      '-----------------------------------------------------------------<< 起動フラグON >>-+
      IsKidouChuRegist = True

      '-----------------------------------------------------------------<< 支払参照を起動 >>-+
      If Process.Start(sCallExeNm, sArg) Is Nothing Then
        ' Process.Start can return Nothing when no new process is started, and that is treated as
        ' a launch failure.
        sErrMsg = "『支払参照』の起動に失敗しました。"
        Exit Try
      Else
        ' Once the process has started, Finally no longer clears the registration.
        IsShikakuTorikomi = True
      End If

      '-----------------------------------------------------------------<< BackGround Worker Launch>>-+
      '支払参照のハンドル取得
      bgwKick.RunWorkerAsync()
      ' IsProcComp True skips all cleanup in Finally, so the form stays disabled while bgwKick
      ' waits for the launched program's window.
      IsProcComp = True

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      ' Every early exit, and any exception, leads here. A failure message is shown only when
      ' sErrMsg was set.
      If IsProcComp = False Then
        '-----------------------------------------------------------------<< 自身を元の位置に戻す >>-+
        hWnd = Me.Handle
        ' The result of this call is ignored, and an empty string is passed as its message
        ' argument.
        FK01_FncToTopGamen(hWnd, "")

        Me.Enabled = True
        If sErrMsg <> "" Then
          MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        '-----------------------------------------------------------------<< 起動禁止設定の解除 >>-+
        If IsKidouChuRegist = True AndAlso
            IsShikakuTorikomi = False Then
          ' The registration is released only if it was made but no process started. A non-zero
          ' result shows whatever message FK01_FncClear_PGID left in sErrMsg.
          nRet = FK01_FncClear_PGID(C_SHADSP_PGID, sErrMsg)
          If nRet <> 0 Then
            MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          End If
        End If

      End If

    End Try

  End Sub
  '-----------------------------------------------------------------<< Function End >>-+

  Private Sub bgwKnsk_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) _
                              Handles SearchWorker.DoWork

    ' This runs on the worker thread, so it touches no controls. e.Result is preset to Err so that
    ' an exception or a failed read reports Err to RunWorkerCompleted.
    Try
      'エラー
      e.Result = Com01Def.Com01Err.Err

      '特に必要ではないかと思うが初期化
      m_sBgErrMsg = ""

      '---------------------------------------------------------------<< ExecuteQuery >>-+
      Select Case gcnnMain.ExecuteAdapter(m_sSql, _dataSet, "")
        ' ExecuteAdapter runs m_sSql and fills _dataSet, the DataSet SearchData created just
        ' before launching.
        Case Com01Def.Com01Err.Ok
          'データあり
          e.Result = Com01Def.Com01Err.Ok

        ' No matching data is reported as Inv rather than Err, so RunWorkerCompleted goes on to
        ' fill the grid as it would for Ok.
        Case Com01Def.Com01Err.Inv
          '対象データ無し
          e.Result = Com01Def.Com01Err.Inv

        Case Else
          'データの読込に失敗
          m_sBgErrMsg = "データの読み込みに失敗しました。"
          ' Exit Sub leaves e.Result at Err, and m_sBgErrMsg carries the reason.
          Exit Sub

      End Select

    Catch ex As Exception
      ' The exception text goes to m_sBgErrMsg, not to e.Result, which stays Err.
      Dim objStackTrace As New StackTrace
      m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf &
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
        objStackTrace.GetFrame(0).GetMethod.Name

    End Try

  End Sub

  ''' <summary>
  ''' DoWork never reports progress, so this handler has nothing to do.
  ''' </summary>
  Private Sub bgwKnsk_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) _
                                       Handles SearchWorker.ProgressChanged

  End Sub

  Private Sub bgwKnsk_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                          Handles SearchWorker.RunWorkerCompleted
    ' bgwKnsk_Completed gates the cleanup in Finally: it is True only when the grid was fully
    ' filled.
    Dim sErrMsg As String = ""
    Dim bgwKnsk_Completed As Boolean = False

    ' This runs on the UI thread. An Err result shows m_sBgErrMsg if DoWork set one, otherwise a
    ' generic background-error message.
    Try
      '-----------------------------------------------------------------<< 例外発生チェック >>-+
      If CInt(e.Result) = Com01Def.Com01Err.Err Then
        'エラー
        If m_sBgErrMsg <> "" Then
          sErrMsg = m_sBgErrMsg
        Else
          sErrMsg = "バックグラウンド処理でエラーが発生しました。"
        End If
        ' Exit Try skips filling the grid, leaving bgwKnsk_Completed False so Finally clears the
        ' grid and its data.
        Exit Try
      End If

      '-----------------------------------------------------------------<< CLEAR Grid Rows >>-+
      spd1_Main.RowCount = 0

      '-----------------------------------------------------------------<< データ読込 >>-+
      spd1_Main.RowCount = _dataSet.Tables(0).Rows.Count

      ' Table rows are copied in order, which keeps grid row i matched to table row i for
      ' SelectData and DenpyoHyouji.
      Dim drKnsk As DataRow
      Dim iRow As Integer
      For iRow = 0 To _dataSet.Tables(0).Rows.Count - 1
        drKnsk = _dataSet.Tables(0).Rows(iRow)
        ' A LOG_FL of 0 leaves column 0 blank, and any other value shows "■". A DBNull in this or
        ' any converted field throws, and Finally clears the whole grid.
        If CInt(drKnsk("LOG_FL")) = 0 Then
          spd1_Main.Cells(iRow, 0).Value = ""
        Else
          spd1_Main.Cells(iRow, 0).Value = "■"
        End If
        ' Cells are set in an order that differs from the column order. Columns 7 and 8 receive
        ' LINE_CNT and TOTAL_KIN before columns 4 to 6 are filled.
        spd1_Main.Cells(iRow, 1).Value = CInt(drKnsk("DEN_NO"))
        spd1_Main.Cells(iRow, 2).Value = Com06_DayFmt(CStr(drKnsk("DEN_YMD")))
        spd1_Main.Cells(iRow, 3).Value = CStr(drKnsk("SIRSK_RM"))
        spd1_Main.Cells(iRow, 7).Value = CInt(drKnsk("LINE_CNT"))
        spd1_Main.Cells(iRow, 8).Value = CDec(drKnsk("TOTAL_KIN"))
        spd1_Main.Cells(iRow, 4).Value = CStr(drKnsk("TAN_RM"))
        spd1_Main.Cells(iRow, 5).Value = CStr(drKnsk("TEKI_NM1"))
        spd1_Main.Cells(iRow, 6).Value = CStr(drKnsk("TEKI_NM2"))
        spd1_Main.Cells(iRow, 9).Value = CStr(drKnsk("INPMAN_RM"))
        spd1_Main.Cells(iRow, 10).Value = CStr(drKnsk("CHG_YMD"))
      Next

      '-----------------------------------------------------------------<< 選択行をcurrent行に指定 >>-+
      With spd1_Main
        If .RowCount > 0 Then
          If m_InitialCond.CanMultiSelect Then
            SelectRowsAllOrNone(True)
          Else
            ' A new search, or a missing stored index, makes row 0 active. A refresh keeps
            ' m_nSelectRowIdx from before.
            If m_RefreshOnly_On_Knsk = False OrElse m_nSelectRowIdx < 0 Then
              m_nSelectRowIdx = 0
            End If
            .SetActiveCell(m_nSelectRowIdx, 0)
            ' ShowActiveCell is called on spd1, not on the sheet, and scrolls the active cell into
            ' view. The active cell is then set once more.
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                FarPoint.Win.Spread.HorizontalPosition.Nearest)
            .SetActiveCell(m_nSelectRowIdx, 0)
          End If
        End If
      End With

      '-----------------------------------------------------------------<< Control Properties >>-+
      btnSelect.Enabled = (spd1_Main.RowCount > 0)

      bgwKnsk_Completed = True

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      sErrMsg = ex.Message & vbCrLf & vbCrLf &
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
        objStackTrace.GetFrame(0).GetMethod.Name

    Finally
      ' On failure, the grid, DataSet and SQL are cleared and Select is disabled. A later refresh
      ' then runs with an empty m_sSql.
      If bgwKnsk_Completed = False Then
        Try
          spd1_Main.RowCount = 0
          _dataSet = Nothing
          m_sSql = ""
          btnSelect.Enabled = False

        Catch ex As Exception

        End Try
      End If
      ' This re-enables the form that SearchData disabled, whether the search succeeded or not.
      Me.Enabled = True

      '-----------------------------------------------------------------<< SHOW FORM >>-+
      Me.Show()

      Try
        ' Focus goes to the grid when rows exist. Otherwise it goes to the next tab-order control
        ' after pnlJoken1. Failures here are ignored.
        If spd1_Main.RowCount > 0 Then
          spd1.Focus()
        Else
          Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
          Me.ActiveControl.Focus()
        End If

      Catch ex As Exception

      End Try

      '----------------------------------------------------------------<< Error -> MsgBox >>-+
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

    End Try

  End Sub

  ''' <summary>
  ''' Runs after DenpyoHyouji has started the display program. It polls ReadPgHandle until that
  ''' program's handle can be read.
  ''' </summary>
  Private Sub bgwKick_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) _
                              Handles bgwKick.DoWork

    Try
      '各処理の完了状態チェック
      e.Result = -255
      ' e.Result is preset to -255, so an unexpected ReadPgHandle code or an exception reports
      ' -255.
      m_sBgErrMsg = ""
      ' i counts only the code-15 results, which mean the window does not exist yet. Each poll is
      ' preceded by Sleep(100).
      Dim i As Integer = 0
      Do
        Sleep(100)

        Select Case ReadPgHandle(C_SHADSP_PGID, m_sBgErrMsg)
          Case 0
            'ハンドル取得完了
            Exit Do
          Case 15
            'ウィンドウが存在しないため取得不能
            i += 1
            ' Polling continues while i is 500 or less, so the loop ends on the 501st code-15
            ' result. That path leaves the loop normally and still reaches e.Result = 0.
            If i <= 500 Then
            Else
              Exit Do
            End If
          ' Any other code ends the work with -255, keeping whatever message ReadPgHandle put in
          ' m_sBgErrMsg.
          Case Else
            '異常終了
            Exit Sub
        End Select
      Loop

      'エラーなし
      e.Result = 0

    Catch ex As Exception
      Dim objStackTrace As New StackTrace
      m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf &
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
        objStackTrace.GetFrame(0).GetMethod.Name

    End Try

  End Sub

  ''' <summary>
  ''' bgwKick_DoWork never reports progress, so this handler is empty.
  ''' </summary>
  Private Sub bgwKick_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) _
                                       Handles bgwKick.ProgressChanged

  End Sub

End Class
