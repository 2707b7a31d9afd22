' Builds and applies the layout of a read-only line grid in which each record occupies two stacked
' tiers, and switches the screen's key, header, body and history areas between modes. SetSpdInfo
' fills the shared m_SpdInfo with each field's column, tier, style and new-row value, and sizes
' the column counts. DispSetting_By_DenpyoKinou and SpdInitialize read those positions and counts,
' so SetSpdInfo has to run before either of them. SpdInitialize sizes the sheet and hides every
' column with no displayed field on it. SubChangeMode uses HideControls_On_GaikokuFl to resize the
' header to its visible panels. Each Function returns FK01.RC_SUB_NORMAL_END only when it reaches
' its end, and otherwise reports through PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001

#Region "【宣言】"

    'スプレッド塗分け列

    '得意先マスタ

    '伝票ヘッダーデータ

#End Region

#Region "【ローカル】"

    '------------------------------------------
    'スプレッドヘッダ/ボディ部情報をセットする
    '------------------------------------------
    Private Function SetSpdInfo _
                        ( _
                          ByRef PO_ErrMsg As String _
                        ) As Integer

        ' The return code starts as an internal error and is changed only on the last step of the
        ' Try, so any Exit Try or exception returns the error code.
        Dim intRc As Integer = FK01.RC_SUB_INTERNAL_ERR

        Try

            PO_ErrMsg = ""

            With m_SpdInfo
                ' Each record is laid out as two tiers, and every display field below uses tier 0
                ' (top) or tier 1 (bottom). Both column counts start at zero and only grow in the
                ' loops that follow.
                .DanSuu = 2
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' Display fields are the SheetFieldId values below Count_Dsp and work fields run
                ' from Count_Dsp to Count_All - 1, so the enum order decides which fields appear
                ' on screen.
                .FldCnt_Dsp = SheetFieldId.Count_Dsp
                .FldCnt_All = SheetFieldId.Count_All
                ' One slot per field id, covering both the display fields and the work fields.
                ReDim .Fld(.FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            Dim intIdx As Integer
            ' Each display field gets a column (Retu) and a tier (Dan). Two fields usually share
            ' one column, one per tier: for example, JYU_NO is the top of column 0 and JLINE_NO is
            ' its bottom. The new-row value matches the cell style: 0 for integer styles, 0D for
            ' amounts, False for checks and "" for text.
            For intIdx = 0 To SheetFieldId.Count_Dsp - 1
                With m_SpdInfo.Fld(intIdx)
                    .Initialize()
                    .Nm = CType(intIdx, SheetFieldId).ToString
                    .IsDisp = True
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case intIdx
                        Case SheetFieldId.JYU_NO
                            .Retu = 0 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.JLINE_NO
                            .Retu = 0 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT_RIGHT : .ValueAsNewRow = ""
                        Case SheetFieldId.DENKU_RM
                            .Retu = 1 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.HIN_CD
                            .Retu = 2 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.HIN_NM1
                            ' HIN_NM1 is the only field given a span. It covers the bottom tier of
                            ' columns 2 and 3, under HIN_CD and KIKAKU.
                            .Retu = 2 : .Dan = 1 : .ColSpan = 2 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.KIKAKU
                            .Retu = 3 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.SOUKO_CD
                            .Retu = 4 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.SOUKO_RM
                            .Retu = 4 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.LOT_NO
                            .Retu = 5 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.LOT_RENBAN
                            .Retu = 5 : .Dan = 1 : .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO : .ValueAsNewRow = 0
                        Case SheetFieldId.SELL_BY_YMD
                            ' Column 6 has no top-tier field, and neither does column 15 below, so
                            ' the top cells of those columns stay blank.
                            .Retu = 6 : .Dan = 1 : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = ""
                        Case SheetFieldId.G_TANKA_FL
                            .Retu = 7 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = 0
                        Case SheetFieldId.TANKA_FL
                            .Retu = 7 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""
                        Case SheetFieldId.IRI_SUR
                            .Retu = 8 : .Dan = 0 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case SheetFieldId.CASE_SUR
                            .Retu = 8 : .Dan = 1 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case SheetFieldId.JUR
                            .Retu = 9 : .Dan = 0 : .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D
                        Case SheetFieldId.JUR_TANI_NM
                            .Retu = 10 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.SUR
                            .Retu = 9 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                        Case SheetFieldId.TANI_NM
                            .Retu = 10 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.GAI_TANKA
                            .Retu = 11 : .Dan = 0 : .CellStyleNm = C_STYLENAME_GAI_TANKA : .ValueAsNewRow = 0D
                        Case SheetFieldId.GAI_KIN
                            .Retu = 11 : .Dan = 1 : .CellStyleNm = C_STYLENAME_GAI_KIN : .ValueAsNewRow = 0D
                        Case SheetFieldId.GENTANKA
                            .Retu = 12 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case SheetFieldId.GEN_ZEIOFF_MOTO
                            .Retu = 13 : .Dan = 0 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case SheetFieldId.TANKA
                            .Retu = 12 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                        Case SheetFieldId.KIN
                            .Retu = 13 : .Dan = 1 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case SheetFieldId.BIKOU
                            .Retu = 14 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.BIKOU2
                            .Retu = 14 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                        Case SheetFieldId.CHECK_MK
                            .Retu = 15 : .Dan = 1 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False
                        Case SheetFieldId.UGSF_FL
                            .Retu = 16 : .Dan = 0 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False
                        Case SheetFieldId.KAZEI_RM
                            .Retu = 16 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case SheetFieldId.GEN_ZEIOFF_Haifugo
                            .Retu = 17 : .Dan = 0 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                        Case SheetFieldId.HAIFU_KIN
                            .Retu = 17 : .Dan = 1 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D

                        Case Else
                            ' An id with no Case here stops the whole setup, and the caller gets
                            ' the error code together with this message.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' The displayed width is the largest Retu + ColSpan seen. For HIN_NM1 that is
                    ' 2 + 2 = 4. ColCnt_All is kept equal to it until the work fields are added.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            ' Work fields are placed after the last display column, two per column. The tier
            ' counter starts at -1, so the first work field lands at (ColCnt_Dsp, tier 0), the
            ' second at (ColCnt_Dsp, tier 1) and the third at (ColCnt_Dsp + 1, tier 0).
            Dim intRetu As Integer = m_SpdInfo.ColCnt_Dsp
            Dim intDan As Integer = -1
            For intIdx = SheetFieldId.Count_Dsp To SheetFieldId.Count_All - 1
                intDan += 1
                If intDan > 1 Then
                    intDan = 0
                    intRetu += 1
                End If

                With m_SpdInfo.Fld(intIdx)
                    .Initialize()
                    .Nm = CType(intIdx, SheetFieldId).ToString
                    .Retu = intRetu
                    .Dan = intDan
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    ' Only Count_Dsp (Dummy) is handled; any further work field added to the enum needs
                    ' its own Case or the setup fails.
                    Select Case intIdx
                        Case SheetFieldId.Count_Dsp
                            .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' ColCnt_All grows to cover the work columns. With the single Count_Dsp field
                    ' at column ColCnt_Dsp, it ends as ColCnt_Dsp + 1.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next

            intRc = FK01.RC_SUB_NORMAL_END

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the exception was caught.
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        End Try

        Return intRc

    End Function

    '--------------------------
    'ショートカット設定処理
    '--------------------------
    Private Function SetShortcutsAll _
                        ( _
                          ByRef PO_ErrMsg As String _
                        ) As Integer

        Dim intRc As Integer = FK01.RC_SUB_INTERNAL_ERR

        Dim aryShortcutTgtCtl As New List(Of String)

        Try

            PO_ErrMsg = ""

            aryShortcutTgtCtl.Clear()

            ' The target list is empty, so no control names are passed to CtlDef.SetShortcuts.
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, aryShortcutTgtCtl.ToArray, False)

            intRc = FK01.RC_SUB_NORMAL_END

        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        End Try

        Return intRc

    End Function

    '----------------------------------
    '機能設定に応じてスプレッド列の表示を切り換える
    '----------------------------------
    Private Function DispSetting_By_DenpyoKinou _
                        ( _
                          ByRef PO_ErrMsg As String _
                        ) As Integer

        Dim intRc As Integer = FK01.RC_SUB_INTERNAL_ERR

        Try

            PO_ErrMsg = ""

            With m_SpdInfo.Fld(SheetFieldId.KIKAKU)
                ' The field's tier is used as the column-header row and its Retu as the column, so
                ' the caption lands above that field's own cell.
                Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            ' A field switched off here only loses its column if SpdInitialize runs afterwards,
            ' because SpdInitialize hides a column only when no displayed field covers it.
            ' SOUKO_CD and SOUKO_RM both sit in column 4, so clearing both hides column 4. IRI_SUR
            ' and CASE_SUR do the same for column 8.
            If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(SheetFieldId.SOUKO_CD)
                    .IsYuko = False
                    .IsDisp = False
                    Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(SheetFieldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            If FK01.gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(SheetFieldId.IRI_SUR)
                    .IsYuko = False
                    .IsDisp = False
                    Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(SheetFieldId.CASE_SUR)
                    .IsYuko = False
                    .IsDisp = False
                    Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            intRc = FK01.RC_SUB_NORMAL_END

        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        End Try

        Return intRc

    End Function

    '-----------------------------
    'ヘッダー部の余白を詰める
    '-----------------------------
    Private Function ShrinkHeaderPanel _
                        ( _
                          ByRef PO_ErrMsg As String _
                        ) As Integer

        Dim intRc As Integer = FK01.RC_SUB_INTERNAL_ERR

        Dim tmpCtrl As New Control
        Dim baseCtrl As New Control
        Dim tgtCtrl As Control

        Dim blnExist As Boolean
        Dim intDspBottomMax As Integer = 0

        Try

            PO_ErrMsg = ""

            'ヘッダー部にて、可視の子コントロールを１つでも持っているPanelについて、Visibleをセット

            For Each tmpCtrl In pnlHd.Controls

                ' The exact type name is compared, so only plain Panel controls are counted and
                ' classes derived from Panel are skipped.
                If tmpCtrl.GetType.Name = "Panel" Then
                    blnExist = False
                    For Each tgtCtrl In tmpCtrl.Controls
                        ' A panel stays visible if at least one child reports Visible, and the
                        ' loop stops at the first such child.
                        If tgtCtrl.Visible Then
                            blnExist = True
                            Exit For
                        End If
                    Next
                    If blnExist = False Then
                        tmpCtrl.Visible = False
                    Else
                        tmpCtrl.Visible = True
                    End If
                End If

            Next

            'ヘッダー部Panelのうち、Visibleな最下位の要素を基準にヘッダー部の高さを決定する

            For Each tmpCtrl In pnlHd.Controls

                If tmpCtrl.GetType.Name = "Panel" And tmpCtrl.Visible Then
                    With tmpCtrl
                        If .Top + .Height > intDspBottomMax Then
                            intDspBottomMax = .Top + .Height
                        End If
                    End With
                End If

            Next

            ' The header group is sized to the lowest visible panel plus a fixed 37. For example,
            ' if the lowest visible panel ends at 120, the height becomes 157. With no visible
            ' panel it is 37.
            grpHd.Height = intDspBottomMax + 37

            intRc = FK01.RC_SUB_NORMAL_END

        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        End Try

        Return intRc

    End Function

    '--------------------------------------------------------
    '海外判定に応じて使用するコントロールを可視設定を行う
    '--------------------------------------------------------
    Private Function HideControls_On_GaikokuFl _
                        ( _
                          ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, _
                          ByRef PO_ErrMsg As String _
                        ) As Integer

        Dim intRc As Integer = FK01.RC_SUB_INTERNAL_ERR

        Dim tmpCtrl As Control
        Dim intDspBottomMax As Integer
        Dim blnNaigai As Boolean

        Try

            PO_ErrMsg = ""

            ' True only for the Soto value of the flag. Every other value is treated as the
            ' opposite case.
            blnNaigai = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            '海外設定分
            For Each tmpCtrl In Me.pnlHd.Controls
                ' Only panels whose Tag is exactly "海外" are toggled. Other panels keep their
                ' current visibility.
                If TypeOf tmpCtrl Is Panel AndAlso CStr(CType(tmpCtrl, Panel).Tag) = "海外" Then
                    tmpCtrl.Visible = blnNaigai
                End If
            Next

            'Detailデータ
            With m_SpdInfo.Fld(SheetFieldId.GAI_TANKA)
                ' GAI_TANKA and GAI_KIN share column 11, so this one switch shows or hides both.
                Me.spd1_Main.Columns(.Retu).Visible = blnNaigai
            End With

            'ヘッダー部
            lblGokeiGaika_Title.Visible = blnNaigai
            lblGokeiGaika.Visible = blnNaigai
            ' Exactly one of the two total pairs is shown: the foreign-currency total when
            ' blnNaigai is True, and the discount total otherwise. SubChangeMode may change the
            ' discount labels again afterwards.
            lblNebikiSum_Title.Visible = Not blnNaigai
            lblNebikiSum.Visible = Not blnNaigai

            'ヘッダー部コントロールの表示レイアウト定義

            intDspBottomMax = 0
            ' Unlike ShrinkHeaderPanel, this uses TypeOf, which includes controls derived from
            ' Panel, and it uses each panel's current visibility without re-checking its children.
            For Each tmpCtrl In Me.pnlHd.Controls
                If TypeOf tmpCtrl Is Panel Then
                    If tmpCtrl.Visible Then
                        If tmpCtrl.Top + tmpCtrl.Height > intDspBottomMax Then
                            intDspBottomMax = tmpCtrl.Top + tmpCtrl.Height
                        End If
                    End If
                End If
            Next
            Me.grpHd.Height = intDspBottomMax + 37

            intRc = FK01.RC_SUB_NORMAL_END

        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        End Try

        Return intRc

    End Function

    '-----------------------------------------------------------------------------
    ' 　スプレッドコントロール初期化処理
    '-----------------------------------------------------------------------------
    Private Function SpdInitialize _
                        ( _
                          ByRef PO_ErrMsg As String _
                        ) As Integer

        Dim intRc As Integer = FK01.RC_SUB_INTERNAL_ERR

        Try
            PO_ErrMsg = ""

            ' TabStripPolicy and SelectionBlockOptions are set on the spread control, while the
            ' sheet-level settings below go to spd1_Main.
            With SpreadGrid
                .TabStripPolicy = TabStripPolicy.Always
                .Dock = DockStyle.Fill
            End With

            'フォーカスインデケーター設定
            SpdComm.SetFocusIndicator(SpreadGrid)

            'インプットマップの設定
            SpdComm.ChangeInputmap(SpreadGrid)

            '選択ブロックオプションの設定
            SpreadGrid.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                '参照方法(R1C1方式)
                .ReferenceStyle = ReferenceStyle.R1C1

                '単一セル選択モード
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell

                'スプレッドタイプ読み取り専用
                .OperationMode = OperationMode.ReadOnly

                'ロウヘッダの列幅固定
                .RowHeader.Columns(-1).Resizable = False

                '全ての行の高さ設定
                .Rows.Default.Height = 20

                '全ての行の高さ固定
                .Rows(-1).Resizable = False

                '列ヘッダの行高さ固定
                .ColumnHeader.Rows(-1).Resizable = False

                '列数の設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '作業用項目の非表示設定
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

            End With

            ' Records, for each display column, whether any displayed field covers it. Work
            ' columns are not included because they were hidden above.
            Dim aryTmpRetuExist(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
            Dim intIdx As Integer
            For intIdx = 0 To aryTmpRetuExist.Length - 1
                aryTmpRetuExist(intIdx) = False
            Next

            For intIdx = 0 To SheetFieldId.Count_Dsp - 1
                With m_SpdInfo.Fld(intIdx)
                    If .IsDisp = True Then
                        Dim intRetu As Integer
                        ' A field marks every column it spans, so HIN_NM1 marks both column 2 and
                        ' column 3.
                        For intRetu = .Retu To .Retu + .ColSpan - 1
                            aryTmpRetuExist(intRetu) = True
                        Next
                    End If
                End With
            Next

            For intIdx = 0 To aryTmpRetuExist.Length - 1
                If aryTmpRetuExist(intIdx) = False Then
                    ' A display column is hidden when all of its fields are hidden. For example,
                    ' column 4 is hidden when warehouse use turns off both SOUKO fields.
                    Me.spd1_Main.Columns(intIdx).Visible = False
                End If
            Next

            intRc = FK01.RC_SUB_NORMAL_END

        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        End Try

        Return intRc

    End Function

    '-----------------------------------------------------------------------------
    '　画面モード変更処理
    '-----------------------------------------------------------------------------
    Private Sub SubChangeMode _
                    ( _
                        ByVal PI_Mode As MyMode _
                    )

        Dim ctrlParent As Control
        Dim strMsg As String = ""

        Try
            ' Each mode sets the enabled state and visibility of the key, header, body and history
            ' areas. Only RirekiDsp makes F6 usable.
            Select Case PI_Mode

                Case MyMode.InitErr
                    '全てのコントロールを無効化⇒初期状態に戻す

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

                    Me.pnlRireki.Enabled = False
                    Me.pnlRireki.Visible = False

                    Me.lblMntPgId.Visible = False
                    Me.lblMntPcNm.Visible = False

                    'ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                ' In key-entry mode, only the key group is shown, and its child controls are
                ' enabled so that keys can be typed.
                Case MyMode.KeyInp
                    'キー入力

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                        ctrlParent = Me.pnlKey
                        Call SetChildCtrlEnabled(ctrlParent, True)
                    End With

                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    Me.pnlRireki.Enabled = False
                    Me.pnlRireki.Visible = False

                    Me.lblMntPgId.Visible = False
                    Me.lblMntPcNm.Visible = False

                    'ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                Case MyMode.RirekiDsp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                        ctrlParent = Me.pnlKey
                        ' The key group stays visible, but its children are disabled, so the key
                        ' cannot be changed while an entry is on screen.
                        Call SetChildCtrlEnabled(ctrlParent, False)
                    End With

                    With Me.grpHd
                        .Enabled = True
                        .Visible = True

                        '海外判定に応じて使用するコントロールを可視設定を行う
                        If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, strMsg) <> FK01.RC_SUB_NORMAL_END Then
                            ' Leaving here still runs the Finally block, so the error text from
                            ' HideControls_On_GaikokuFl is shown, and m_Mode keeps its previous
                            ' value.
                            Exit Sub
                        End If

                    End With

                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    Me.pnlRireki.Enabled = True
                    Me.pnlRireki.Visible = True

                    ' Both display modes read the entry at m_nRirekiPos, so m_Rireki must hold
                    ' that index before either mode is requested. When DEN_NO is 999999999, the
                    ' KIN column caption changes and every total label listed here is hidden.
                    If m_Rireki(m_nRirekiPos).DEN_NO = 999999999 Then
                        '消費税
                        With m_SpdInfo.Fld(SheetFieldId.KIN)
                            Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        Me.lblArariGak_Title.Visible = False
                        Me.lblArariGak.Visible = False
                        Me.lblArariRitu_Title.Visible = False
                        Me.lblArariRitu.Visible = False
                        Me.lblInpKinSum_Title.Visible = False
                        Me.lblInpKinSum.Visible = False
                        Me.lblNebikiSum_Title.Visible = False
                        Me.lblNebikiSum.Visible = False
                        Me.lblZeiOffSum_Title.Visible = False
                        Me.lblZeiOffSum.Visible = False
                        Me.lblZeiSum_Title.Visible = False
                        Me.lblZeiSum.Visible = False
                    Else
                        ' This block runs after HideControls_On_GaikokuFl and takes precedence
                        ' over the label visibility set there. The profit, input and discount
                        ' totals are made visible again; the tax labels keep the visibility the
                        ' footer gave them for the slip's tax class.
                        With m_SpdInfo.Fld(SheetFieldId.KIN)
                            Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "売上金額"
                        End With
                        Me.lblArariGak_Title.Visible = True
                        Me.lblArariGak.Visible = True
                        Me.lblArariRitu_Title.Visible = True
                        Me.lblArariRitu.Visible = True
                        Me.lblInpKinSum_Title.Visible = True
                        Me.lblInpKinSum.Visible = True
                        Me.lblNebikiSum_Title.Visible = True
                        Me.lblNebikiSum.Visible = True
                    End If

                    Me.lblMntPgId.Visible = True
                    Me.lblMntPcNm.Visible = True

                    'ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                ' Same layout as RirekiDsp, except that the history panel stays hidden and F6
                ' stays out of use.
                Case MyMode.QuickDsp
                    '明細データ表示

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                        ctrlParent = Me.pnlKey
                        Call SetChildCtrlEnabled(ctrlParent, False)
                    End With

                    With Me.grpHd
                        .Enabled = True
                        .Visible = True

                        '海外判定に応じて使用するコントロールを可視設定を行う
                        If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, strMsg) <> FK01.RC_SUB_NORMAL_END Then
                            Exit Sub
                        End If

                    End With

                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    Me.pnlRireki.Enabled = False
                    Me.pnlRireki.Visible = False

                    If m_Rireki(m_nRirekiPos).DEN_NO = 999999999 Then
                        '消費税
                        With m_SpdInfo.Fld(SheetFieldId.KIN)
                            Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        Me.lblArariGak_Title.Visible = False
                        Me.lblArariGak.Visible = False
                        Me.lblArariRitu_Title.Visible = False
                        Me.lblArariRitu.Visible = False
                        Me.lblInpKinSum_Title.Visible = False
                        Me.lblInpKinSum.Visible = False
                        Me.lblNebikiSum_Title.Visible = False
                        Me.lblNebikiSum.Visible = False
                        Me.lblZeiOffSum_Title.Visible = False
                        Me.lblZeiOffSum.Visible = False
                        Me.lblZeiSum_Title.Visible = False
                        Me.lblZeiSum.Visible = False
                    Else
                        ' Unlike RirekiDsp, this branch does not set the gross-profit amount and
                        ' rate labels. They keep whatever visibility they had, for example hidden
                        ' after an earlier 999999999 entry was shown.
                        With m_SpdInfo.Fld(SheetFieldId.KIN)
                            Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "売上金額"
                        End With
                        Me.lblInpKinSum_Title.Visible = True
                        Me.lblInpKinSum.Visible = True
                        Me.lblNebikiSum_Title.Visible = True
                        Me.lblNebikiSum.Visible = True
                    End If

                    Me.lblMntPgId.Visible = True
                    Me.lblMntPcNm.Visible = True

                    'ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                Case Else

                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' The import marker is shown only in the two display modes, when the current entry's
            ' IMPORT_FL is non-zero. Every other mode clears it.
            Select Case PI_Mode
                Case MyMode.RirekiDsp, MyMode.QuickDsp
                    If Me.m_Rireki(m_nRirekiPos).IMPORT_FL <> 0 Then
                        Me.lblDenpyoSyu.Text = "インポート"
                    Else
                        Me.lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    Me.lblDenpyoSyu.Text = ""
            End Select

            ' This is reached for any mode value that does not throw, including one that only
            ' produced the invalid-parameter message.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                      & stFm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & stFm.GetMethod.Name
        Finally
            ' Every error in this procedure arrives here as text: a bad mode, a failed header
            ' setup or an exception. Each is shown once in a single message box.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
