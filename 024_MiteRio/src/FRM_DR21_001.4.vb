' Configures how a lookup form displays its data and switches it between modes. Global usage flags
' and a domestic/foreign flag decide which spreadsheet columns and header panels show, and the
' header group's height is then resized to fit the visible panels. SubChangeMode shows, hides,
' enables or disables the key, header, body and history groups for each mode. SubModeKeyInp and
' SubModeRirekiDsp call SubChangeMode as the entry points for those modes. The Function members
' return 0 on success and -255 with a message in PO_ErrMsg on an exception, while the Sub members
' show their own errors in a message box.
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread

Partial Public Class FRM_DR21_001

    Inherits FRM_COM01_001

    ''' <summary>
    ''' 伝票機能によって設定を変更する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' -255 is preset so that any path leaving through the Catch keeps the failure code, and
        ' only reaching the end sets 0.
        DispSetting_By_DenpyoKinou = -255
        Try
            PO_ErrMsg = ""

            '■企画
            With m_SpdInfo.Fld(fldId.KIKAKU) '; 'ヘッダーに表示する
                ' Dan and Retu give the header row and column of the field, so this label follows
                ' the configured global title text.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE '「企画」を「得意先」等に変える
            End With
            '■倉庫
            If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(fldId.SOUKO_CD)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If
            '■入数・ケース
            If gunyUSE_IRISU_CASE <> genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(fldId.IRI_SUR) '; 'ヘッダーに表示する
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(fldId.CASE_SUR) '; 'ヘッダーに表示する
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            DispSetting_By_DenpyoKinou = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' method's declaring type and name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' ヘッダーパネルのコントロールをグループ毎に表示・非表示をきりかえて、panelの高さを縮小する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ShrinkHeaderPanel = -255

        Dim ctl As Control = New System.Windows.Forms.Control
        Dim ctl_parent As Control = New System.Windows.Forms.Control
        Dim vblCtlVisible As Boolean
        Dim intHeaderY As Integer = 0

        Try
            PO_ErrMsg = ""

            ' First pass: each Panel directly inside pnlHd is made visible only if at least one of
            ' its own children reports Visible, and a panel with no children is hidden. Other
            ' control types are left unchanged.
            For Each ctl In Me.pnlHd.Controls
                ' The exact type name "Panel" is compared here, so classes derived from Panel are
                ' neither shown, hidden nor measured by this method.
                If ctl.GetType().Name = "Panel" Then
                    vblCtlVisible = False
                    For Each ctl_parent In ctl.Controls
                        If ctl_parent.Visible = True Then
                            vblCtlVisible = True
                            Exit For
                        End If
                    Next

                    If vblCtlVisible = False Then
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If
                End If

            Next

            ' Second pass: the lowest bottom edge of the visible panels sets the group height. For
            ' example, panels at Top 0 with Height 30 and at Top 30 with Height 25 give 55, and
            ' grpHd becomes 92 after the 37 margin. With no visible panel the height is 37.
            For Each ctl In Me.pnlHd.Controls
                If ctl.GetType().Name = "Panel" And ctl.Visible = True Then
                    With ctl
                        If intHeaderY < .Top + .Height Then
                            intHeaderY = .Top + .Height
                        End If
                    End With
                End If
            Next

            'ヘッダーグループ縦サイズ変更
            Me.grpHd.Height = intHeaderY + 37

            ShrinkHeaderPanel = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 国内時に海外のオブジェクトは非表示にする
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, _
                                               ByRef PO_ErrMsg As String) As Integer
        HideControls_On_GaikokuFl = -255
        Dim X As Integer
        Dim bolGaikoku As Boolean

        Try
            PO_ErrMsg = ""

            ' Only the Soto value counts as foreign, and every other flag value is treated as
            ' domestic.
            bolGaikoku = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            'ヘッダーにある海外のコントロールを隠す
            For Each ctl As Control In Me.pnlHd.Controls
                ' Only panels whose Tag equals the given string follow the flag. A panel with no
                ' Tag does not match and keeps its visibility.
                If TypeOf ctl Is Panel AndAlso CStr(DirectCast(ctl, Panel).Tag) = "海外" Then
                    ctl.Visible = bolGaikoku
                End If
            Next

            'フッタ部   
            With m_SpdInfo.Fld(fldId.GAI_KIN) '海外額計(スプレッドコントロールで構成しない考えもあり)
                ' The GAI_KIN column is hidden by its Retu index, together with the two footer
                ' total labels, so the whole foreign-amount display follows the same flag.
                spd1_Main.Columns(.Retu).Visible = bolGaikoku
            End With
            Me.lblGokeiGaika_Title.Visible = bolGaikoku
            Me.lblGokeiGaika.Visible = bolGaikoku

            ' Same bottom-edge calculation as ShrinkHeaderPanel, but TypeOf also counts classes
            ' derived from Panel. The same 37 margin is added.
            X = 0
            For Each ctl As Control In Me.pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso ctl.Visible Then
                    If ctl.Top + ctl.Height > X Then
                        X = ctl.Top + ctl.Height
                    End If
                End If
            Next
            Me.grpHd.Height = X + 37 'ヘッダーグループ縦サイズ変更

            HideControls_On_GaikokuFl = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' SPREADの初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Builds the sheet layout from m_SpdInfo, so the field flags must already be set. Columns
        ' are only ever hidden here, never made visible.
        SpdInitialize = -255
        Dim X As Integer
        Dim Y As Integer
        Dim strArray() As Boolean

        Try
            PO_ErrMsg = ""

            'SPREAD基本設定 
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = System.Windows.Forms.DockStyle.Fill 'スプレッドをパネル一杯に張る
            SetFocusIndicator(spd1)
            ChangeInputmap(spd1)
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spd1_Main
                '■スプレッドの設定　列
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                ' ReadOnly operation mode makes the sheet display-only, with single-cell
                ' selection.
                .OperationMode = OperationMode.[ReadOnly]

                ' In Spread, index -1 addresses every row or column, so resizing is locked for all
                ' rows, row-header columns and column-header rows.
                .RowHeader.Columns(-1).Resizable = False
                DirectCast(.Rows.Default, Row).Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                ' Columns from ColCnt_Dsp to ColCnt_All-1 exist in the sheet but stay hidden. For
                ' example, ColCnt_All 30 and ColCnt_Dsp 25 hide columns 25 to 29.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '表示・非表示切り替え可能なオブジェクトを生成
                ReDim strArray(m_SpdInfo.ColCnt_Dsp - 1)
                For X = 0 To strArray.Length - 1
                    strArray(X) = False '非表示に初期化
                Next

                '表示・非表示切り替え可能なオブジェクトの表示可否を調べる
                For Y = 0 To fldId.Count_Dsp - 1
                    With m_SpdInfo.Fld(Y)
                        If .IsDisp Then
                            For X = .Retu To .Retu + .ColSpan - 1
                                strArray(X) = True  '表示
                            Next
                        End If
                    End With
                Next

                '非表示の設定         
                For X = 0 To strArray.Length - 1
                    ' Unmarked columns are hidden, but marked ones are not set visible, so a
                    ' column hidden elsewhere stays hidden.
                    If strArray(X) = False Then
                        spd1_Main.Columns(X).Visible = False
                    End If
                Next
            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Applies the visibility and enabled state for one mode, sets the document-type label, and
    ''' records the mode in m_Mode. Errors are shown in a message box instead of returned.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strEMsg As String = ""

        Try
            Select Case PI_Mode
                ' Everything is hidden and the F6 button is set out of use.
                Case MyMode.InitErr '起動時 & データ取得ミス時点
                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '発注データ削除

                ' Only the key group is shown, with its input controls enabled.
                Case MyMode.KeyInp '発注No入力時点
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(Me.pnlKey, True)
                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '発注データ削除

                ' The key group stays visible but its inputs are disabled. If the foreign
                ' adjustment fails, Exit Sub leaves the later groups and m_Mode unchanged, and the
                ' Finally block still shows the message. F6 is usable only in this mode.
                Case MyMode.RirekiDsp '更新履歴の表示
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(Me.pnlKey, False)
                    With Me.grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, strEMsg) <> 0 Then
                        Exit Sub
                    End If
                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With Me.pnlRireki
                        .Enabled = True
                        .Visible = True
                    End With
                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)   '発注データ削除


                ' Like RirekiDsp, but the history panel is hidden and F6 is out of use.
                Case MyMode.QuickDsp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(Me.pnlKey, False)
                    With Me.grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, strEMsg) <> 0 Then
                        Exit Sub
                    End If
                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With Me.pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '発注データ削除

                ' An unknown mode only records a message. Execution continues, so the label is
                ' cleared and m_Mode still takes the value.
                Case Else
                    strEMsg = "入力パラメータが不正です。" & vbCrLf & _
                              "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            '伝票種類      
            Select Case PI_Mode
                Case MyMode.RirekiDsp, MyMode.QuickDsp
                    ' Both display modes read m_Rireki at m_nRirekiPos, so that position must be a
                    ' valid index. Otherwise the exception is caught and shown.
                    If m_Rireki(m_nRirekiPos).IMPORT_FL Then
                        Me.lblDenpyoSyu.Text = "インポート"
                    Else
                        Me.lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    Me.lblDenpyoSyu.Text = ""
            End Select

            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strEMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strEMsg <> "" Then
                MessageBox.Show(strEMsg, "発注参照", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' コントロールの有効無効を一括設定する処理
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Sets Enabled on the listed input and button types by their class name, and recurses into
        ' Panel and GroupBox children. The containers' own Enabled is left as is, so any type not
        ' listed keeps its state.
        Dim ctlChild As Control
        Dim strTypeName As String

        For Each ctlChild In PI_Container.Controls
            strTypeName = TypeName(ctlChild)
            Select Case strTypeName
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    ctlChild.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"
                    If ctlChild.HasChildren Then
                        SetChildCtrlEnabled(ctlChild, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Clears the guide label first, so names not listed, and the F5 and F7 to F11 buttons, leave
    ''' it empty.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        Me.lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtHtuNo.Name
                Me.lblSetumei.Text = "【発注No】対象の発注Noを入力します"

            Case btnMemo.Name
                Me.lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"

            Case spd1.Name
                Me.lblSetumei.Text = "【明細情報】明細の内容を表示しています。" & _
                                     "表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                Me.lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"

            Case btnMovePrevious.Name
                Me.lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"

            Case btnMoveNext.Name
                Me.lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"

            Case btnMoveLast.Name
                Me.lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name
                '使用不可

            Case btnF6.Name
                Me.lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name '; 使用不可

            Case btnF8.Name '; 使用不可

            Case btnF9.Name '; 使用不可

            Case btnF10.Name '; 使用不可

            Case btnF11.Name '; 使用不可

            Case btnF12.Name
                Me.lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub

    ''' <summary>
    ''' Resets the number input, the data number, and the supplier fields and labels, then switches
    ''' to key-input mode.
    ''' </summary>
    Private Sub SubModeKeyInp()
        Dim strEMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            With Me.txtHtuNo
                .Text = ""
                .Modified = False
            End With
            m_nDataNo = 0

            Me.lblJyuNo.Text = ""

            Me.lblSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            Me.lblSirskNm1.Text = ""
            Me.lblSirskNm2.Text = ""
            Me.lblZeiKbn.Text = ""
            ' The focus target is assigned only after the resets succeed. After an earlier
            ' exception it stays Nothing, and the Finally block selects the first control in
            ' pnlKey instead.
            ctlFocus = Me.txtHtuNo

            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strEMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Focus errors are swallowed here so that a pending error message is still shown after
            ' them.
            Try
                Me.Show()
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    SelectNextControl(Me.pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strEMsg <> "" Then
                MessageBox.Show(strEMsg, "発注参照", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the key, loads the current history entry, and switches to history-display mode.
    ''' The form stays disabled for the whole sequence.
    ''' </summary>
    Private Sub SubModeRirekiDsp()
        Dim strEMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Try
            ' Disabling the form blocks input during loading. The Finally block re-enables it on
            ' every path, including the Exit Sub exits.
            Me.Enabled = False

            HensuuClear_On_DataInput()

            'キー項目のエラーチェック
            If ErrCheck_1(ctlFocus, strEMsg) <> 0 Then
                ' ErrCheck_1 may set both ctlFocus and the message. Leaving here runs the Finally
                ' block, which focuses that control and shows the message.
                Exit Sub
            End If

            lblSirskCd.Text = m_Rireki(m_nRirekiPos).SIRSK_CD

            '●操作ログ出力
            FK01_WriteOpeLog("表示", "発注No: " & Me.txtHtuNo.Text & ", " & " 仕入先コード: " & Me.lblSirskCd.Text)
            ' The label shows the number of entries in m_Rireki.
            lblRirekiCnt.Text = CStr(m_Rireki.Count)
            Me.lblNotice.Visible = False '韓国増値税

            'データの表示処理     
            If RefreshRireki(strEMsg) <> 0 Then
                Exit Sub
            End If

            SubChangeMode(MyMode.RirekiDsp)

            ' The previous-entry button gets focus only when the refresh and the mode switch have
            ' finished. On any earlier exit, focus falls back to ctlFocus or the first control in
            ' pnlHd.
            ctlFocus = Me.btnMovePrevious

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strEMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    SelectNextControl(Me.pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strEMsg <> "" Then
                MessageBox.Show(strEMsg, "発注参照", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
