' Holds setup and mode-switching helpers for a stocktake entry screen: loading per-user or
' company-default field skip settings, shrinking the header area to its visible panels, preparing
' the main spread grid's columns, and switching key, header and body groups and function keys
' between modes. The four functions share a convention: the result starts at -255, becomes 0 only
' on success, and error text goes back through PO_ErrMsg for the caller to show.
' SkipSetting_By_C11_KOUMOKU and SpdInitialize both work on the m_SpdInfo field table, the first
' setting IsSkip flags and the second reading IsDisp, Retu and ColSpan. SubChangeMode records
' m_Mode, which ChangeKosinBtnStateToCanUse reads before enabling F5, and the recursive helpers
' walk nested Panel and GroupBox containers.
Option Explicit On
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model


Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

    '権限

    '画面機能許可
    '採番チェック

#Region " SkipSetting_By_C11_KOUMOKU  項目スキップ設定 "

    '--------------------------------------------------------------------------------
    '　機能：項目の項目スキップテーブルによる表示・非表示の設定
    '　引数：PO_ErrMsg I  エラーメッセージ(エラーが発生した場合は格納)
    '　戻値：0:OK, 0以外:Error
    '--------------------------------------------------------------------------------
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        ' The -255 default stays in place on every path that does not reach an explicit 0, so Exit
        ' Try from an error branch and a caught exception both report failure.
        SkipSetting_By_C11_KOUMOKU = -255

        Dim RtnCode As Com01Def.Com01Err
        Dim SqlStr As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' Reads the active (SIYO_KBN = 1) skip rows for this company, DEN_BNR_CD '7' and the
            ' current input user; single quotes in the values are doubled so they sit inside the
            ' SQL string literals.
            SqlStr = ""
            SqlStr = SqlStr & "SELECT"
            SqlStr = SqlStr & " A.* "
            SqlStr = SqlStr & "FROM"
            SqlStr = SqlStr & " C11_KOUMOKU AS A "
            SqlStr = SqlStr & "WHERE"
            SqlStr = SqlStr & " A.DEN_BNR_CD = '7' AND"
            SqlStr = SqlStr & " A.TAN_CD = '" & Replace(gstrInpMan, "'", "''") & "' AND"
            SqlStr = SqlStr & " A.SIYO_KBN = 1 AND"
            SqlStr = SqlStr & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            RtnCode = gcnnMain.ExecuteAdapter(SqlStr, ds, "")
            ' Inv is treated as "no matching rows" rather than a failure, as the comment in the
            ' fallback branch shows; only that code leads to the second query.
            If RtnCode <> Com01Def.Com01Err.Ok Then
                If RtnCode = Com01Def.Com01Err.Inv Then
                    ' Fallback query for the same company and form but with a blank TAN_CD, so
                    ' rows stored without a user code serve as the default when the user has none
                    ' of their own.
                    SqlStr = ""
                    SqlStr = SqlStr & "SELECT"
                    SqlStr = SqlStr & " A.* "
                    SqlStr = SqlStr & "FROM"
                    SqlStr = SqlStr & " C11_KOUMOKU AS A "
                    SqlStr = SqlStr & "WHERE"
                    SqlStr = SqlStr & " A.DEN_BNR_CD = '7' AND"
                    SqlStr = SqlStr & " RTRIM(A.TAN_CD) = '' AND"
                    SqlStr = SqlStr & " A.SIYO_KBN = 1 AND"
                    SqlStr = SqlStr & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    ds = New DataSet
                    RtnCode = gcnnMain.ExecuteAdapter(SqlStr, ds, "")
                    ' On Ok the fallback rows replace ds and flow into the loop below; on Inv
                    ' there is no setting at all, so the function returns 0 without changing any
                    ' control.
                    If RtnCode = Com01Def.Com01Err.Ok Then
                    ElseIf RtnCode = Com01Def.Com01Err.Inv Then
                        '該当データなし（正常）
                        SkipSetting_By_C11_KOUMOKU = 0
                        Exit Try
                    Else
                        PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                        Exit Try
                    End If
                Else
                    ' Any code other than Ok or Inv from the first query ends here without trying
                    ' the fallback.
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            Dim i As Integer
            ' Only rows with CHECK_FL = 1 change anything; CInt on a DBNull value throws, and the
            ' catch block turns that into PO_ErrMsg.
            For i = 0 To ds.Tables(0).Rows.Count - 1
                Select Case CInt(ds.Tables(0).Rows(i)("CHECK_FL"))
                    Case 1
                        ' KOUMOKU is trimmed before matching, so a padded value such as "BIKOU "
                        ' still hits its case. Most listed names have empty bodies and do nothing;
                        ' only TAN_CD, TEK_CD, TEK1 and TEK2 take header text boxes out of the tab
                        ' order, and BIKOU and CHECK_MK flag spread fields 13 and 14. Unlisted
                        ' names are ignored.
                        Select Case Trim(CStr(ds.Tables(0).Rows(i)("KOUMOKU")))
                            Case "DENKU_CD_HD"
                            Case "NYUSOUKO_CD"
                            Case "SYUSOUKO_CD"
                            Case "NYUSYU_YMD"
                            Case "TAN_CD"
                                '空白スキップ業務はTabstopをFalseとする
                                txtTanCd.TabStop = False
                            Case "JYU_NO"
                            Case "TEK_CD"
                                '空白スキップ業務はTabstopをFalseとする
                                txtTekiCd.TabStop = False
                            Case "TEK1"
                                '空白スキップ業務はTabstopをFalseとする
                                txtTekiNm1.TabStop = False
                            Case "TEK2"
                                '空白スキップ業務はTabstopをFalseとする
                                txtTekiNm2.TabStop = False
                            Case "DEN_KBN"
                            Case "HIN_NM1"
                            Case "KIKAKU"
                            Case "TANKA_KBN"
                            Case "IRI_SUR"
                            Case "CASE_SUR"
                            Case "SUR"
                            Case "JUR"
                            Case "HIN_SYU_CD"
                            Case "TANI_CD"
                            Case "TANKA"
                            Case "KIN"
                            Case "BIKOU"
                                ' Example: a row with CHECK_FL 1 and KOUMOKU "BIKOU" sets field
                                ' 13's IsSkip; no row clears a flag, so flags already set stay
                                ' set.
                                m_SpdInfo.Fld(13).IsSkip = True
                            Case "CHECK_MK"
                                m_SpdInfo.Fld(14).IsSkip = True
                        End Select
                    Case Else
                End Select
            Next

            SkipSetting_By_C11_KOUMOKU = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message carries the exception
            ' text plus the declaring type and method name.
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & currentFrame.GetMethod().Name

        Finally
            ' The inner Try keeps a failure while disposing from replacing the result or message
            ' already decided.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

#Region " ShrinkHeaderPanel   ヘッダーパネル縮め処理"

    '--------------------------------------------------------------------------------
    '　機能：ヘッダーパネル内の子パネルを全て非表示にしたとき、ヘッダ部グループボックスを自動で縮める
    '　引数：PO_ErrMsg I  エラーメッセージ(エラーが発生した場合は格納)
    '　戻値：0:OK, 0以外:Error
    '--------------------------------------------------------------------------------
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ShrinkHeaderPanel = -255

        ' The New Control instances are never used as such; the loops reassign both variables to
        ' the header's children.
        Dim ctl As New Control
        Dim TopObj As New Control
        Dim HasVisibleCtrl As Boolean
        Dim Top As Integer = 0

        Try
            PO_ErrMsg = ""

            ' First pass: each direct child whose runtime type name is exactly "Panel" is hidden
            ' when none of its own children report Visible, and shown otherwise; other child types
            ' are left alone.
            For Each ctl In _headerPanel.Controls
                If ctl.GetType().Name = "Panel" Then
                    HasVisibleCtrl = False
                    For Each obj As Control In ctl.Controls
                        If obj.Visible = True Then
                            HasVisibleCtrl = True
                            Exit For
                        End If
                    Next
                    If HasVisibleCtrl = False Then
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If
                End If
            Next
            ' Second pass: Top ends as the lowest bottom edge (Top + Height) among visible panels,
            ' or 0 when every panel is hidden.
            For Each ctl In _headerPanel.Controls
                If ctl.GetType().Name = "Panel" And ctl.Visible = True Then
                    TopObj = ctl
                    If TopObj.Top + TopObj.Height > Top Then
                        Top = TopObj.Top + TopObj.Height
                    End If
                End If
            Next

            ' Example: visible panels at Top 10 height 30 and Top 45 height 30 give Top 75, so
            ' grpHd becomes 112 pixels high.
            grpHd.Height = Top + 37

            Return 0

        Catch ex As Exception
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & currentFrame.GetMethod().Name
        End Try

    End Function

#End Region

#Region " SpdInitialize    スプレッド初期処理"
    '********************************************************************************
    '**  スプレッドの初期設定
    '********************************************************************************
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        SpdInitialize = -255

        Try

            PO_ErrMsg = ""

            '繰り返し位置
            Spread.TabStripPolicy = TabStripPolicy.Always

            'スプレッドのドッキング
            Spread.Dock = DockStyle.Fill

            'スプレッドの初期設定
            SpdComm.SetFocusIndicator(Spread)
            ' The spread-wide settings go on the Spread control; the With block below configures
            ' the sheet spd1_Main.
            SpdComm.ChangeInputmap(Spread)

            Spread.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                ' Selection is limited to one cell at a time, with no block selection allowed at
                ' the control level.
                .ReferenceStyle = ReferenceStyle.R1C1
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
                .OperationMode = OperationMode.Normal


                ' Index -1 applies the setting to all row-header columns, all rows and all
                ' column-header rows, fixing their sizes.
                .RowHeader.Columns(-1).Resizable = False

                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False    '列見出しのサイズを固定

                'スプレッドのカラム数を設定する(全ての列)
                .ColumnCount = m_SpdInfo.ColCnt_All

                ' Columns from ColCnt_Dsp up to ColCnt_All - 1 are always hidden; e.g. ColCnt_Dsp
                ' 20 and ColCnt_All 25 hide columns 20 to 24.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '表示するカラムを判断する()
                Dim DispFlgArray(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                Dim intMainLoop, Col As Integer

                ' The array has ColCnt_Dsp entries (VB upper bound is inclusive), one per
                ' displayable column, and all start False.
                For intMainLoop = 0 To DispFlgArray.Length - 1
                    DispFlgArray(intMainLoop) = False
                Next

                ' Fields 0 to 14 are checked; each displayed field marks the columns Retu through
                ' Retu + ColSpan - 1. Example: Retu 3 with ColSpan 2 marks columns 3 and 4. A
                ' column shared by any displayed field stays visible. A span reaching past
                ' ColCnt_Dsp - 1 throws and ends in PO_ErrMsg.
                For intMainLoop = 0 To 14
                    With m_SpdInfo.Fld(intMainLoop)
                        If .IsDisp = True Then
                            For Col = .Retu To .Retu + .ColSpan - 1
                                DispFlgArray(Col) = True
                            Next
                        End If
                    End With
                Next

                ' Columns no displayed field claimed are hidden; nothing here makes a column
                ' visible again.
                For intMainLoop = 0 To DispFlgArray.Length - 1
                    If DispFlgArray(intMainLoop) = False Then
                        spd1_Main.Columns(intMainLoop).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0

            Exit Function

        Catch ex As Exception

            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & currentFrame.GetMethod().Name

        End Try

    End Function

#End Region

#Region " ChangeMenuEnabled    メニュー制御"

    '--------------------------------------------------------------------------------
    '　機能：メニュー制御
    '　引数：PI_Row    I  行
    '　　　：PO_ErrMsg I  エラーメッセージ(エラーが発生した場合は格納)
    '　戻値：C_OK:OK, C_ERROR:Error
    '　備考：
    '--------------------------------------------------------------------------------
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer

        ChangeMenuEnabled = -255

        Try
            PO_ErrMsg = ""
            ' Each row index is rounded down to the first row of its block of DanSuu rows.
            ' Example: DanSuu 2, m_curRow 5, PI_Row 8 gives 4 and 8, so the editor moves to row 5
            ' + 4 = 9, keeping the same offset within the block. A DanSuu of 0 raises an exception
            ' that comes back through PO_ErrMsg.
            Dim CurKentangen As Integer = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            Dim NextKentangen As Integer = PI_Row - PI_Row Mod m_SpdInfo.DanSuu

            '編集タンを隠す
            HideEditor(True)

            'フォーカスセット＆編集タン表示
            ShowEditor(m_curRow + (NextKentangen - CurKentangen), m_curCol, True, False)

            ChangeMenuEnabled = 0

        Catch ex As Exception
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & currentFrame.GetMethod().Name
        End Try

    End Function

#End Region

#Region " SubChangeMode モード変更"
    '--------------------------------------------------------------------------------
    '　機能：ボタンのモードを変更する
    '　引数：PI_Mode I  モード
    '　戻値：無し
    '　備考：
    '--------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim ErrStr As String = ""

        Try
            Select Case PI_Mode     '指定されたモードに応じてボタンの制御を行う

                ' Initialisation error: all three groups are hidden and disabled and F5 to F11 are
                ' out of use.
                Case MyMode.InitErr
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Key entry: only the key group is shown with its inputs enabled, and F11 is the
                ' only usable function key among F5 to F11.
                Case MyMode.AddKey   ''新規モード(Key部入力中)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(pnlKey, True)

                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                ' Detail entry: the key group stays visible but its inputs are disabled so the key
                ' cannot change, the header and body appear, and F6 is the only usable function
                ' key.
                Case MyMode.AddDetail   ''新規モード()
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(pnlKey, False)

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' With input numbering the user types the slip number under the label "伝票No";
                    ' otherwise the number box is read-only and labelled as provisional.
                    If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                        '入力採番
                        lblDenNo_Title.Text = "伝票No"
                        txtDenNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮伝票No"
                        txtDenNo.ReadOnly = True
                    End If

                    ' Without edit permission every input in the header panel is disabled even
                    ' though the header is shown.
                    If Not m_GamenKyoka.EditValue Then
                        SetChildCtrlEnabled(_headerPanel, False)
                    End If

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    '不当
                    ErrStr = "入力パラメータが不正です。" _
                             & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' Reached for every mode, including one that fell to Case Else; skipped only when an
            ' exception is thrown.
            m_Mode = PI_Mode                                            ''モードの保存

        Catch ex As Exception
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            ErrStr = ex.Message & ControlChars.CrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & currentFrame.GetMethod().Name
        Finally
            ' Unlike the functions above, this Sub shows its error itself, so both an unknown mode
            ' and an exception end in a message box.
            If ErrStr <> "" Then
                MessageBox.Show(ErrStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region " SetChildCtrlEnabled"
    '-------------------------------------------------------------------------------
    '   機能：子コントロールのEnabledをまとめて設定
    '   引数：[I]PI_Container 親コンテナ
    '       ：[I]PI_ChildEnabled 子コントロールのEnabled
    '   備考：
    '-------------------------------------------------------------------------------
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Controls are matched by exact type name, so only these listed classes are switched;
        ' Panel and GroupBox children are searched recursively, and labels and other types keep
        ' their state.
        For Each CtrlContainer As Control In PI_Container.Controls
            Select Case TypeName(CtrlContainer)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", _
                     "Button"

                    CtrlContainer.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"
                    If CtrlContainer.HasChildren = True Then
                        SetChildCtrlEnabled(CtrlContainer, PI_ChildEnabled)
                    End If

                Case Else

            End Select
        Next

    End Sub

#End Region

#Region " InitChildCtrlModified 子コントロールModified状態初期化 "

    '-------------------------------------------------------------------------------
    '   機能：子コントロールのModified状態初期化をまとめて設定
    '   引数：[I]PI_Container 親コンテナ
    '   備考：
    '-------------------------------------------------------------------------------
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        ' The ParamArray accepts several containers in one call; the recursive call passes a
        ' single nested container.
        Dim x As Integer
        Dim ChildCtrl As Control

        For x = 0 To PI_Container.Length - 1
            For Each ChildCtrl In PI_Container(x).Controls
                ' Each type is cast before Modified is cleared because Modified is not a member of
                ' Control; types not listed keep their flag.
                Select Case TypeName(ChildCtrl)
                    Case "Ctl_GcColorText"
                        CType(ChildCtrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(ChildCtrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(ChildCtrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(ChildCtrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(ChildCtrl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ChildCtrl.HasChildren = True Then
                            InitChildCtrlModified(ChildCtrl)
                        End If

                    Case Else
                        '処理を行わない

                End Select
            Next
        Next

    End Sub

#End Region

#Region " InitChildCtrlAllowDrop 子コントロールAllowDrop状態初期化 "

    '--------------------------------------------------------------------------------
    '   機能：Ctl_GcColorTextコントロールのAllowDropプロパティ初期化をまとめて設定
    '   引数：[I]PI_Container 親コンテナ
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        Dim x As Integer
        Dim ChildCtrl As Control

        For x = 0 To PI_Container.Length - 1
            For Each ChildCtrl In PI_Container(x).Controls

                ' Select Case True with TypeOf matches subclasses as well, unlike the TypeName
                ' string checks in the two helpers above.
                Select Case True
                    Case TypeOf ChildCtrl Is Ctl_GcColorText
                        ' AndAlso stops SideButtons(0) from being read when the collection is
                        ' empty; the drop-down accepts drops only when its first side button is
                        ' not set to Never.
                        If CType(ChildCtrl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso _
                                CType(ChildCtrl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.Never Then
                            CType(ChildCtrl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ChildCtrl Is Panel, TypeOf ChildCtrl Is GroupBox
                        If ChildCtrl.HasChildren = True Then
                            InitChildCtrlAllowDrop(ChildCtrl)
                        End If

                    Case Else
                        '処理を行わない

                End Select
            Next
        Next

    End Sub

#End Region

#Region " ChangeKosinBtnStateToCanUse 更新ボタンの状態変更処理 "

    '--------------------------------------------------------------------------------
    '   機能：更新ボタンの状態をCanUseにする
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub ChangeKosinBtnStateToCanUse()

        'INFO:m_Kengen.Add:データの新規作成可なら、更新処理可。
        If m_Mode = MyMode.AddDetail _
                    AndAlso m_GamenKyoka.DbKousin = True _
                    AndAlso btnF5.Enabled = False _
                    AndAlso m_Kengen.Add = True Then

            '更新ボタンの状態をCanUseにする
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If

    End Sub

#End Region


End Class
