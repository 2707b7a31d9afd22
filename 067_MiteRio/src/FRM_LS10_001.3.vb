' Runs the search step of a payment-closing screen: it switches input controls on and off, shows
' help text for the focused control, checks the search conditions, builds and runs a SQL query,
' and loads the rows into the form array m_Result. SubSearchData drives the flow. It clears the
' grid, calls ErrCheck_Joken, then ReadData (which builds its query with MakeSqlRead_from_Mst,
' MakeSqlRead_from_Denpyo and MakeSqlRead), then SpdDataSetting, and finally switches to result
' mode. The functions report by integer return (0 on success, -255 on failure, 15 from ReadData
' when no rows come back) and by a ByRef message. SubSearchData's Finally block alone places focus
' and shows the message.
Imports System.Text

Partial Public Class FRM_LS10_001
    Inherits FRM_COM01_001

#Region "定数定義エリア"
    '引渡し元及び画面制御用
#End Region

#Region "変数定義エリア"
#End Region

#Region "コントロール定義"
#End Region

#Region "コントロールＥｎａｂｌｅｄ設定"
    ''' <summary>
    ''' Walks the container tree recursively. Child types are matched by TypeName string, so only
    ''' the listed classes and plain Button change state, and any other control type (labels, for
    ''' example) is left untouched. Panels and group boxes are not toggled themselves; their
    ''' children are. The exception is pnlSimeType, which is handed to ChangeEnabled_SimeType as a
    ''' whole.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, _
                                    ByVal PI_ChildEnabled As Boolean)

        '引数の PI_Container に含まれる子コントロールのEnabledを設定する

        '子コントロールの Enabled プロパティに対する設定。
        '子を持つコントロールの場合、子コントロールに対して本メソッドをコールする。

        For Each ctrl As Control In PI_Container.Controls
            ' TypeName gives the runtime class name without namespace, so a derived control with a
            ' different class name falls through every Case.
            Select Case TypeName(ctrl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", _
                     "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", _
                     "Button"
                    ctrl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    Select Case ctrl.Name
                        Case "pnlSimeType"
                            Call ChangeEnabled_SimeType(PI_ChildEnabled)
                        Case Else
                            ' Recursion depth follows the nesting of panels and group boxes; a
                            ' container without children is skipped.
                            If ctrl.HasChildren = True Then Call SetChildCtrlEnabled(ctrl, PI_ChildEnabled)
                    End Select
            End Select
        Next ctrl

    End Sub

    ''' <summary>
    ''' Switches the whole pnlSimeType panel instead of its radio buttons. Disabling a WinForms
    ''' container also disables its children. The back color swap gives the panel a locked look, and
    ''' Transparent lets the parent's color show again.
    ''' </summary>
    Private Sub ChangeEnabled_SimeType(ByVal PI_Enabled As Boolean)
        With Me.pnlSimeType
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

#End Region

#Region "コントロールのGotFocus時にラベルに説明を表示"
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)
        ' Cleared first, so a control not listed below (or one of F7 to F11, whose Case is empty)
        ' leaves the label blank.
        Me.lblSetumei.Text = ""
        ' Matches by control Name, so renaming a control means its help text is no longer shown.
        Select Case PI_CtrlName
            Case Me.radSimeType_Syuu.Name, Me.radSimeType_Tuki.Name
                Me.lblSetumei.Text = "【締区分】締切対象の支払先の締区分を選択します"
            Case Me.txtSimeYmd.Name
                Me.lblSetumei.Text = "【支払締切日】締切処理を行う伝票の支払締日を入力します。必須項目です"
            Case Me.txtKariSimeYmd.Name
                Me.lblSetumei.Text = "【仮支払締切日】支払先決算で6/20締分を5/31で仮発行要請あった時等に使用します"
            Case Me.btnSearch.Name
                Me.lblSetumei.Text = "【検索】検索条件および詳細条件に該当する支払先を検索し検索結果に表示します"
            Case Me.btnSyousai.Name
                Me.lblSetumei.Text = "【詳細条件表示切替】詳細条件の表示/非表示を切り替えます"
            Case Me.txtSihskCd_Fr.Name, Me.txtSihskCd_To.Name
                Me.lblSetumei.Text = "【支払先】締切対象の支払先をコードで範囲指定します"
            Case Me.txtSirskBnr.Name
                Me.lblSetumei.Text = "【仕入先分類】締切対象の支払先の仕入先分類を指定します"
            Case Me.cboJigyou.Name
                Me.lblSetumei.Text = "【支払先事業所】締切対象の支払先の事業所を指定します"
            Case Me.txtTanCd.Name
                Me.lblSetumei.Text = "【支払先営業担当者】締切対象の支払先の営業担当者を指定します"
            Case Me.txtSirskKbn1.Name, Me.txtSirskKbn2.Name, Me.txtSirskKbn3.Name, _
                 Me.txtSirskKbn4.Name, Me.txtSirskKbn5.Name
                Me.lblSetumei.Text = "【仕入先区分】締切対象の支払先の仕入先区分を指定します"
            Case Me.chkNotRecalc_IkkatuZei.Name
                Me.lblSetumei.Text = "【処理選択】チェックONの場合、支払時一括税伝票を再作成せずに支払予定データの作成などの締切処理を行います"
            Case Me.chkKaisyuOnly.Name
                Me.lblSetumei.Text = "【処理選択】チェックONの場合、支払予定データの作成のみ行います"
            Case Me.btnSankou.Name
                Me.lblSetumei.Text = "【支払額参考】検索結果のフォーカス行の支払先の支払額参考画面を表示します"
            Case Me.btnAll.Name
                Me.lblSetumei.Text = "【全て選択】検索結果に表示されている支払先を全て選択状態にします"
            Case Me.btnNone.Name
                Me.lblSetumei.Text = "【全て解除】検索結果に表示されている支払先を全て選択解除します"
            Case Me.spd1.Name
                Me.lblSetumei.Text = "【検索結果】検索条件に該当する支払先が一覧表示されます。"
            Case Me.btnF5.Name
                Me.lblSetumei.Text = "【実行】検索結果で選択した支払先について支払締切処理を行います"
            Case Me.btnF6.Name
                Me.lblSetumei.Text = "【取消】締切処理を行わずに検索条件入力に戻ります"
            Case Me.btnF7.Name, Me.btnF8.Name, Me.btnF9.Name, Me.btnF10.Name, Me.btnF11.Name
            Case Me.btnF12.Name
                Me.lblSetumei.Text = "【終了】この画面を終了します"
        End Select
    End Sub
#End Region

#Region "検索処理"
    ''' <summary>
    ''' Entry point of the search button. The form is disabled while working to block re-entry.
    ''' objFocus and strErMsg collect the focus target and message from each step for the Finally
    ''' block.
    ''' </summary>
    Private Sub SubSearchData()
        'エラー時表示文字列
        Dim strErMsg As String = ""
        Dim objFocus As Control = Nothing

        Try
            Me.Enabled = False

            'メニュー,ファンクションのログ
            FK01_WriteOpeLog("検索", "支払締切日: " & Me.txtSimeYmd.Text & _
                                  ", 事業所コード: " & Me.cboJigyou.Text & ", 支払先コード: " & Me.txtSihskCd_Fr.Text & " ～ " & Me.txtSihskCd_To.Text)

            ' The grid is emptied before validation, so a failed or empty search never leaves rows
            ' from an earlier search on screen.
            Me.spd1_Main.RowCount = 0

            'チェック
            If ErrCheck_Joken(objFocus, strErMsg) <> 0 Then Exit Sub

            ' 15 means ReadData's query ran but returned no rows, and gets its own message. For
            ' any other non-zero result, the message already set by ReadData is kept.
            Select Case ReadData(strErMsg)
                Case 0
                Case 15
                    strErMsg = "この条件に合う支払先がありません。"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            '検索結果設定
            If SpdDataSetting(strErMsg) <> 0 Then Exit Sub

            '検索結果画面表示・・・支払額参考ボタン以外の操作制御
            Call SelectRowsAllOrNone(True)
            ' The reference button state is evaluated for index 0 of the new results. This happens
            ' before the mode change.
            Me.btnSankou.Enabled = GetSankouBtnEnabled(0)
            Call SubChangeMode(MyMode.Kekka)
            objFocus = Me.spd1

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message ends with
            ' this class and method name.
            Dim currentSF As StackFrame = New StackTrace().GetFrame(0)

            'エラーメッセージ
            strErMsg = ex.Message & vbCrLf & vbCrLf & currentSF.GetMethod.ReflectedType.ToString & vbCrLf & currentSF.GetMethod.Name

        Finally
            ' Finally also runs on each Exit Sub above, so the form is re-enabled and focus and
            ' message handling happen on every outcome.
            Me.Enabled = True

            '次のフォーカス設定（pnlを基点とした処理）エラー時も行う
            '検索条件入力画面の場合
            Try

                ' A target inside the detail-condition panel needs that panel shown first, or it
                ' could not take focus.
                If objFocus IsNot Nothing Then
                    '詳細条件
                    If objFocus.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                        If m_IsDispJoken2 = False Then _
                            Call DispJoken2(True)
                    End If

                    ' The guarded call serves the condition-input case. The unguarded call after
                    ' it covers the result case, where objFocus is spd1.
                    If objFocus.Enabled = True Then
                        objFocus.Focus()
                    End If

                    '検索結果画面の場合
                    objFocus.Focus()
                Else
                    ' No target is set after an exception, a ReadData or SpdDataSetting failure,
                    ' or a date-range error. In that case focus goes to the next tab stop after
                    ' pnlJoken1, searching forward, into nested controls, and wrapping around.
                    Call Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                objFocus = Nothing

            Catch ex As Exception

            End Try

            ' Shown only after the form is re-enabled and focus is placed, so the dialog returns
            ' focus to the right control.
            If strErMsg <> "" Then
                MessageBox.Show(strErMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
#End Region

#Region "検索条件のチェック"
    ''' <summary>
    ''' Applies the checks in order and returns -255 at the first failure, or 0 when all pass. Some
    ''' failures set a focus target without a message (a non -100 result from FK01_CalcKessanYmd, or
    ''' answering No below). The caller then just moves focus. The input-range failures set a
    ''' message but no focus target.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255            '戻り値

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '支払締切日が未入力の場合
            If Me.txtSimeYmd.Value Is Nothing Then
                PO_FocusCtl = Me.txtSimeYmd
                PO_ErrMsg = "支払締切日を入力して下さい。"
                Return rtn
            End If

            '締切日として入力可能の日付かチェックする
            Dim strWork As String = Me.txtSimeYmd.Text
            Dim intRtn As Integer
            Dim strErr As String = ""

            ' Only -100 gets a message here; strErr from the call is not used.
            intRtn = FK01_CalcKessanYmd(strWork, strErr)
            If intRtn <> 0 Then
                PO_FocusCtl = Me.txtSimeYmd
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                "支払締切日に入力することはできません。"
                End If
                Return rtn
            End If

            '仮支払締切日が支払締切日より大きくなるかチェックする
            If Me.txtKariSimeYmd.Value IsNot Nothing Then
                ' Compares the Text strings, not dates, so the order holds only while both fields
                ' share the same fixed-width year-month-day format.
                If Me.txtKariSimeYmd.Text > Me.txtSimeYmd.Text Then
                    PO_FocusCtl = Me.txtKariSimeYmd
                    PO_ErrMsg = "仮支払締切日には支払締切日以前の日付を入力して下さい。"
                    Return rtn
                End If
            End If

            '処理選択が「支払予定データの作成のみ」の場合、入力可能日のチェックは行わない
            If Me.chkKaisyuOnly.Checked = False Then
                '許容範囲内かチェック
                '入力可能年月日自
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    ' A blank limit disables that bound. The comparison is again on strings. When
                    ' chkKaisyuOnly is checked, both bounds are skipped.
                    If gunyINP_MIN_YMD > Trim(Me.txtSimeYmd.Text) Then
                        PO_ErrMsg = "支払締日は、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                        Return rtn
                    End If
                End If

                '入力可能年月日至
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If Trim(Me.txtSimeYmd.Text) > gunyINP_MAX_YMD Then
                        PO_ErrMsg = "支払締日は、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                        Return rtn
                    End If
                End If
            End If

            '支払先の範囲指定チェック
            If Trim(Me.txtSihskCd_Fr.Text) <> "" AndAlso _
               Trim(Me.txtSihskCd_To.Text) <> "" Then

                ' Checked only when both ends are filled. Codes compare as strings character by
                ' character: From "9" and To "10" is rejected because "9" sorts after "1".
                If Me.txtSihskCd_Fr.Text > Me.txtSihskCd_To.Text Then
                    PO_FocusCtl = Me.txtSihskCd_To
                    PO_ErrMsg = "支払先の範囲指定が不正です。"
                    Return rtn
                End If
            End If

            'ログインスタッフの事業所と異なる事業所の締切処理を実行するときは注意メッセージを表示
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                If Trim(CStr(Me.cboJigyou.SelectedItem.Tag)) <> Trim(gstrInpJigyou) Then
                    Select Case MessageBox.Show( _
                        "ログイン担当者の事業所と異なる事業所の締切処理をしようとしています。" & vbCrLf & _
                        "続けますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2)
                        Case DialogResult.Yes
                        Case Else
                            PO_FocusCtl = Me.cboJigyou
                            Return rtn
                    End Select
                End If
            End If

            rtn = 0

        Catch ex As Exception
            Dim currentSF As StackFrame = New StackTrace().GetFrame(0)

            'エラーメッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentSF.GetMethod.ReflectedType.ToString & vbCrLf & currentSF.GetMethod.Name
        End Try

        Return rtn

    End Function
#End Region

#Region "データの読み込み"
    ''' <summary>
    ''' Clears m_Result first, so any failure leaves it Nothing. The two FROM fragments must be
    ''' built before MakeSqlRead combines them. Returns 0 when rows are loaded, 15 when
    ''' ExecuteAdapter reports Inv, and -255 otherwise.
    ''' </summary>
    Private Function ReadData(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255    '戻り値
        Dim strErr As Com01Def.Com01Err
        Dim SQL_FromMst As String = ""
        Dim SQL_FromDenpyo As String = ""
        Dim SQL_Select As String = ""
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            Me.m_Result = Nothing

            If MakeSqlRead_from_Mst(SQL_FromMst, PO_ErrMsg) <> 0 Then Return rtn
            If MakeSqlRead_from_Denpyo(SQL_FromDenpyo, PO_ErrMsg) <> 0 Then Return rtn
            If MakeSqlRead(SQL_FromMst, SQL_FromDenpyo, SQL_Select, PO_ErrMsg) <> 0 Then Return rtn

            ds = New DataSet

            'データセット作成　DBから読込
            strErr = gcnnMain.ExecuteAdapter(SQL_Select, ds, "")

            Select Case strErr
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    ' Covers every ExecuteAdapter result other than Ok and Inv.
                    PO_ErrMsg = "仕入データ、仕入先マスタの読み込みに失敗しました。"
                    Return rtn
            End Select

            ' One element per row, with matching indices. A zero-row table here gives ReDim(-1),
            ' an empty array.
            ReDim Me.m_Result(ds.Tables(0).Rows.Count - 1)
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(i)
                With Me.m_Result(i)
                    ' Initialize runs before the fields are set. The SIRSK_* master name columns
                    ' are stored in the SIHSK_* fields.
                    .Initialize()
                    ' CType on a DBNull column throws and lands in the Catch, giving -255. The
                    ' columns that may be absent are given defaults by ISNULL in MakeSqlRead.
                    .SIHSK_CD = CType(dr.Item("SIHSK_CD"), String).Trim
                    .SIHSK_NM1 = CType(dr.Item("SIRSK_NM1"), String).Trim
                    .SIHSK_NM2 = CType(dr.Item("SIRSK_NM2"), String).Trim
                    .SIHSK_RM = CType(dr.Item("SIRSK_RM"), String).Trim
                    .ST_SHZN_YMD = CType(dr.Item("ST_SHZN_YMD"), String).Trim
                    .ST_SHZN_KIN = CType(dr.Item("ST_SHZN_KIN"), Decimal)
                    .TIKU_CD = CType(dr.Item("TIKU_CD"), String).Trim
                    .KNG_HSU_FL = CType(dr.Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)
                    .EIG_TNT_CD = CType(dr.Item("EIG_TNT_CD"), String).Trim
                    .SIRSK_BNR_CD1 = CType(dr.Item("SIRSK_BNR_CD1"), String).Trim
                    .TAX_PROC_FL = CType(dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    .TAX_HSU_FL = CType(dr.Item("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
                    .SHA_SIM_YMD = CType(dr.Item("SHA_SIM_YMD"), String).Trim
                    .CNTER = CType(dr.Item("CNTER"), Integer)
                    .M29_BUKA_CD = CType(dr.Item("M29_BUKA_CD"), String).Trim
                    .M28_JIGYOU_CD = CType(dr.Item("M28_JIGYOU_CD"), String).Trim

                    .DENPYO_CNT = CType(dr.Item("DENPYO_CNT"), Integer)

                    With .SimeYmdChkArgs
                        .SIME_TYPE = CType(dr.Item("SIME_TYPE"), FKDef.genmSimeType)
                        For j As Integer = 1 To 3
                            ' The close day is read as a number and turned into two-digit text: 5
                            ' gives "05", 31 stays "31". Slots 1 to 3 are filled; slot 0 is not
                            ' touched here.
                            .SIME_YMD(j) = CStr(CInt(dr.Item("SIME_YMD" & j))).PadLeft(2, "0"c)
                            .KAISYU_CD(j) = CType(dr.Item("KAISYU_CD" & j), String).Trim
                            .KAISYU_NM(j) = CType(dr.Item("KAISYU_NM" & j), String).Trim
                        Next
                        ' Entries 0 and 1 of the KET_ arrays are set to empty strings.
                        .KET_MD(0) = ""
                        .KET_KAISYU_CD(0) = ""
                        .KET_KAISYU_NM(0) = ""
                        .KET_MD(1) = ""
                        .KET_KAISYU_CD(1) = ""
                        .KET_KAISYU_NM(1) = ""
                    End With
                End With
            Next

            rtn = 0

        Catch ex As Exception
            Dim currentSF As StackFrame = New StackTrace().GetFrame(0)

            'エラーメッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentSF.GetMethod.ReflectedType.ToString & vbCrLf & currentSF.GetMethod.Name

        Finally
            ' The DataSet is disposed in Finally, so it is released on success, failure and
            ' exception alike. Its data has already been copied into m_Result.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ext As Exception

            End Try
        End Try

        Return rtn
    End Function

#End Region

#Region "抽出処理のSQL文生成"
    ''' <summary>
    ''' Wraps the master and slip fragments in UNION ALL and groups by KAISYA_CD and SIHSK_CD,
    ''' summing DENPYO_CNT. Each fragment must therefore yield those three columns in that order. A
    ''' payee with rows from both fragments carrying 2 and 3 comes out as one row with 5.
    ''' </summary>
    Private Function MakeSqlRead(ByVal PI_SqlFromMst As String, _
                                 ByVal PI_SqlFromDenpyo As String, _
                                 ByRef PO_Sql As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim sbSQL As New System.Text.StringBuilder

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" Z1.SIHSK_CD, Z1.DENPYO_CNT, ")
            sbSQL.AppendLine(" M42.SIRSK_NM1, M42.SIRSK_NM2, M42.SIRSK_RM, ")
            sbSQL.AppendLine(" M42.TIKU_CD, M42.SIME_TYPE, ")
            sbSQL.AppendLine(" M42.SIME_YMD1, M42.KAISYU_CD1, ")
            sbSQL.AppendLine(" M42.SIME_YMD2, M42.KAISYU_CD2, ")
            sbSQL.AppendLine(" M42.SIME_YMD3, M42.KAISYU_CD3, ")
            sbSQL.AppendLine(" M42.KNG_HSU_FL, ")
            sbSQL.AppendLine(" M42.EIG_TNT_CD, M42.SIRSK_BNR_CD1, ")
            sbSQL.AppendLine(" M42.TAX_PROC_FL, M42.TAX_HSU_FL, ")
            sbSQL.AppendLine(" M42.SHA_SIM_YMD, ")
            sbSQL.AppendLine(" M42.CNTER, ")
            ' Missing balance rows yield eight spaces and zero. ReadData trims the spaces to an
            ' empty string.
            sbSQL.AppendLine(" ISNULL(M64.ST_SHZN_YMD, SPACE(8)) AS ST_SHZN_YMD, ")
            sbSQL.AppendLine(" ISNULL(M64.ST_SHZN_KIN, 0) AS ST_SHZN_KIN, ")
            sbSQL.AppendLine(" ISNULL(M29.BUKA_CD, '') AS M29_BUKA_CD, ")
            sbSQL.AppendLine(" ISNULL(M28.JIGYOU_CD, '') AS M28_JIGYOU_CD, ")
            sbSQL.AppendLine(" ISNULL(M23_1.KAISYU_NM, '') AS KAISYU_NM1, ")
            sbSQL.AppendLine(" ISNULL(M23_2.KAISYU_NM, '') AS KAISYU_NM2, ")
            sbSQL.AppendLine(" ISNULL(M23_3.KAISYU_NM, '') AS KAISYU_NM3 ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" (")
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" Z2.KAISYA_CD, Z2.SIHSK_CD, ")
            sbSQL.AppendLine(" SUM(Z2.DENPYO_CNT) AS DENPYO_CNT ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" (")
            sbSQL.AppendLine(" (")
            sbSQL.AppendLine(PI_SqlFromMst)
            sbSQL.AppendLine(" )")
            sbSQL.AppendLine(" UNION ALL ")
            sbSQL.AppendLine(" (")
            sbSQL.AppendLine(PI_SqlFromDenpyo)
            sbSQL.AppendLine(" )")
            sbSQL.AppendLine(" ) AS Z2")
            sbSQL.AppendLine("GROUP BY ")
            sbSQL.AppendLine(" Z2.KAISYA_CD, Z2.SIHSK_CD ")
            sbSQL.AppendLine(" ) AS Z1 ")
            ' The inner join drops any payee code that has no M42_SIRSK row, even if it has slips.
            sbSQL.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
            sbSQL.AppendLine("  (Z1.KAISYA_CD = M42.KAISYA_CD AND ")
            sbSQL.AppendLine("   Z1.SIHSK_CD = M42.SIRSK_CD) ")
            sbSQL.AppendLine(" LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
            sbSQL.AppendLine("  (Z1.KAISYA_CD = M64.KAISYA_CD AND ")
            sbSQL.AppendLine("   Z1.SIHSK_CD = M64.SIHSK_CD) ")
            ' The office is reached through the sales staff's department (M42 to M29 to M28), so a
            ' missing staff or department record leaves M28_JIGYOU_CD empty.
            sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            sbSQL.AppendLine("  (M42.KAISYA_CD = M29.KAISYA_CD AND ")
            sbSQL.AppendLine("   M42.EIG_TNT_CD = M29.TAN_CD) ")
            sbSQL.AppendLine(" LEFT JOIN M28_BUKA AS M28 ON ")
            sbSQL.AppendLine("  (M29.KAISYA_CD = M28.KAISYA_CD AND ")
            sbSQL.AppendLine("   M29.BUKA_CD = M28.BUKA_CD) ")
            ' M23_KAISYU is joined once per collection code slot, each limited to LINE_NO 1, to
            ' get KAISYU_NM1 to KAISYU_NM3.
            sbSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_1 ON ")
            sbSQL.AppendLine("  (M42.KAISYA_CD = M23_1.KAISYA_CD AND ")
            sbSQL.AppendLine("   M42.KAISYU_CD1 = M23_1.KAISYU_CD AND ")
            sbSQL.AppendLine("   M23_1.LINE_NO = 1) ")
            sbSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_2 ON ")
            sbSQL.AppendLine("  (M42.KAISYA_CD = M23_2.KAISYA_CD AND ")
            sbSQL.AppendLine("   M42.KAISYU_CD2 = M23_2.KAISYU_CD AND ")
            sbSQL.AppendLine("   M23_2.LINE_NO = 1) ")
            sbSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_3 ON ")
            sbSQL.AppendLine("  (M42.KAISYA_CD = M23_3.KAISYA_CD AND ")
            sbSQL.AppendLine("   M42.KAISYU_CD3 = M23_3.KAISYU_CD AND ")
            sbSQL.AppendLine("   M23_3.LINE_NO = 1) ")
            ' Sorting by payee code fixes the order of m_Result and so the grid's row order.
            sbSQL.AppendLine("ORDER BY ")
            sbSQL.AppendLine(" Z1.SIHSK_CD ")
            PO_Sql = sbSQL.ToString

            rtn = 0
        Catch ex As Exception
            Dim currentSF As StackFrame = New StackTrace().GetFrame(0)

            'エラーメッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentSF.GetMethod.ReflectedType.ToString & vbCrLf & currentSF.GetMethod.Name

        End Try

        Return rtn
    End Function

#End Region

End Class
