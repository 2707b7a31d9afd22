' Shows a modal dialog for setting how a document is copied. It reads the old and the new Toksk,
' tax processing, date and Tan values from the shared g_CopySetting, and lets the user change the
' new ones. Only on OK does it write the New_ values back. The Toksk and Tan code boxes share one
' lookup scheme. Enter validates and moves on, Space, full-width space, F4 or the drop-down button
' open a search, and Validating resolves typed codes. The GcTextBox Modified flag decides when a
' lookup runs.
Imports GrapeCity.Win.Editors
Imports System.ComponentModel

Public Class FRM_D01_004

    '画面名
    Private Const C_GAMEN_NAME As String = "見積入力－伝票複写設定"

    'CLS_M32_Toksk
    Private m_clsToksk As CLS_M32_Toksk

    '画面の初期抽出条件
    Private m_sKnskInitJigyouCd As String = ""

    Public Sub New(ByRef PI_clsToksk As CLS_M32_Toksk)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Must follow InitializeComponent, because it configures controls that only exist after
        ' the designer code has run.
        SetNrmCtlProperty()

        '引数の設定
        Me.m_clsToksk = PI_clsToksk

    End Sub

    Private Sub FRM_D06_004_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim msg As String = ""
        Dim result As Boolean = False

        ' Any step that fails jumps to ExitHandler with result still False, so Finally locks the
        ' new-value panel and the OK button while the old values stay visible.
        Try

            'ショートカットキーの設定
            If SetShortcutsAll(msg) <> 0 Then GoTo ExitHandler

            'コンボボックスの設定(固定リスト)
            If SetStaticCombo(msg) <> 0 Then GoTo ExitHandler

            '抽出条件の設定
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '伝票複写設定を取得
            lblTokskCd_Old.Text = g_CopySetting.Old_TOKSK_CD.Trim
            lblTokskNm1_Old.Text = g_CopySetting.Old_TOKSK_NM1.Trim
            ' The old value's label covers five tax cases, including DenMeisaiSoto, although the
            ' new-value combo offers only four.
            Select Case g_CopySetting.Old_TAX_PROC_FL
                Case genmTaxProcFl.SeiqSoto
                    lblTaxProcFl_Old.Text = "請求時外税"
                Case genmTaxProcFl.DenSoto
                    lblTaxProcFl_Old.Text = "伝票毎外税"
                Case genmTaxProcFl.DenMeisaiSoto
                    lblTaxProcFl_Old.Text = "伝票明細毎外税"
                Case genmTaxProcFl.DenUti
                    lblTaxProcFl_Old.Text = "伝票毎内税"
                Case Else
                    lblTaxProcFl_Old.Text = "税計算なし"
            End Select
            lblDenYmd_Old.Text = ToYMDFormat(g_CopySetting.Old_DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
            lblTanCd_Old.Text = g_CopySetting.Old_TAN_CD.Trim
            lblTanRm_Old.Text = g_CopySetting.Old_TAN_RM.Trim
            txtTokskCd_New.Text = g_CopySetting.New_TOKSK_CD.Trim
            ' Modified is reset after each programmatic fill, so leaving the box later does not
            ' trigger a Validating lookup for a value that came from settings.
            txtTokskCd_New.Modified = False
            lblTokskNm1_New.Text = g_CopySetting.New_TOKSK_NM1.Trim
            lblTokskNm2_New.Text = g_CopySetting.New_TOKSK_NM2.Trim
            SetSelectedIndex_CboTaxProcFl(g_CopySetting.New_TAX_PROC_FL)
            txtDenYmd_New.Text = g_CopySetting.New_DEN_YMD
            txtTanCd_New.Text = g_CopySetting.New_TAN_CD.Trim
            txtTanCd_New.Modified = False
            lblTanRm_New.Text = g_CopySetting.New_TAN_RM.Trim

            '完了
            result = True

' The label sits at the end of the Try block, so a GoTo here leaves Try normally and still runs
' Finally.
ExitHandler:
        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is this method, so the message ends with this class and
            ' method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            If result = False Then
                '以降の操作は不可 
                pnlNew.Enabled = False
                btnOk.Enabled = False
            End If
            If msg <> "" Then
                ' The form is shown first so the warning appears over the dialog rather than
                ' before it is visible.
                Me.Show()
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The editor's own drop-down is cancelled, and the event is turned into an F4 key press so the
    ''' button opens the same search as the keyboard.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtTokskCd_New.DropDownOpening, txtTanCd_New.DropDownOpening

        e.Cancel = True

        Dim evtArgs_KeyDown As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtTokskCd_New.Name
                txtTokskCd_New_KeyDown(sender, evtArgs_KeyDown)
            Case txtTanCd_New.Name
                txtTanCd_New_KeyDown(sender, evtArgs_KeyDown)
        End Select

    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTokskCd_New.KeyPress, txtTanCd_New.KeyPress

        ' A full-width space typed in IME input is swallowed and replayed as a half-width Space
        ' KeyDown, which opens the search.
        If CType(e.KeyChar, String) = "　" Then
            e.Handled = True
            '(半角)に変換して検索を行う 
            Dim evtArgs_KeyDown As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtTokskCd_New.Name
                    txtTokskCd_New_KeyDown(sender, evtArgs_KeyDown)
                Case txtTanCd_New.Name
                    txtTanCd_New_KeyDown(sender, evtArgs_KeyDown)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Enter validates the typed code and moves focus; if the box is still blank it opens the
    ''' search first. Space and F4 open the search at once. Any other key passes through unhandled.
    ''' </summary>
    Private Sub txtTokskCd_New_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTokskCd_New.KeyDown
        Dim msg As String = ""
        Dim wkFind As Integer
        Dim wkKey As String
        Dim wkToksk As CLS_M32_Toksk.gtypToksk

        wkKey = txtTokskCd_New.Text
        wkToksk = New CLS_M32_Toksk.gtypToksk

        Select Case e.KeyCode
            Case Keys.Enter
                GoTo SetTokskNextPara1
            Case Keys.Space, Keys.F4
                e.Handled = True
            Case Else
                GoTo ExitTokskPara1
        End Select

        e.Handled = True
        ' The current text is handed to the search as its starting point through the shared
        ' gusrFK02_TokskCdTop.
        gusrFK02_TokskCdTop = wkKey
        ' A nonzero result means nothing was chosen, so the box keeps its contents. On 0 the
        ' chosen code is read from gusrFK02_Toksk.
        wkFind = FK02_Search_Toksk(txtTokskCd_New.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)
        If wkFind <> 0 Then GoTo ExitTokskPara1

        ' The chosen code is fetched again from the master so the names, the tax flag and the
        ' default Tan code come from one record. A negative result shows the message, and a
        ' positive one does nothing.
        wkFind = m_clsToksk.GetOneToksk(gusrFK02_Toksk.TOKSK_CD, msg,
                                      MstDef.defFindSiyoKbn.SiyoOn)
        If wkFind = 0 Then
            wkToksk = m_clsToksk.myData
            txtTokskCd_New.Text = wkToksk.CD.Trim
            txtTokskCd_New.Modified = False
            lblTokskNm1_New.Text = wkToksk.NM1.Trim
            lblTokskNm2_New.Text = wkToksk.NM2.Trim
            SetSelectedIndex_CboTaxProcFl(wkToksk.TAX_PROC_FL)
            txtTanCd_New.Text = wkToksk.EIG_TNT_CD.Trim
            '・ここで txtTanCd_New.Modified = True にすれば、Validating を呼ぶことができる。
            '・結果として、 担当者コード に移動することができる。
            txtTanCd_New.Modified = True
            txtTanCd_New_Validating(txtTanCd_New, Nothing)
            Exit Sub
        ElseIf wkFind < 0 Then
            MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        GoTo ExitTokskPara1

SetTokskNextPara1:
        e.Handled = True
        ' Validation runs first, so a code typed and confirmed with Enter is resolved before the
        ' blank check decides whether to open the search.
        txtTokskCd_New_Validating(sender, Nothing)
        If Trim(txtTokskCd_New.Text) = "" Then
            '移行元の得意先コードを取得
            gusrFK02_TokskCdTop = wkKey

            wkFind = FK02_Search_Toksk(txtTokskCd_New.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)
            If wkFind = 0 Then
                wkFind = m_clsToksk.GetOneToksk(gusrFK02_Toksk.TOKSK_CD, msg,
                                              MstDef.defFindSiyoKbn.SiyoOn)
                If wkFind = 0 Then
                    wkToksk = m_clsToksk.myData
                    txtTokskCd_New.Text = wkToksk.CD.Trim
                    txtTokskCd_New.Modified = False
                    lblTokskNm1_New.Text = wkToksk.NM1.Trim
                    lblTokskNm2_New.Text = wkToksk.NM2.Trim
                    SetSelectedIndex_CboTaxProcFl(wkToksk.TAX_PROC_FL)
                    txtTanCd_New.Text = wkToksk.EIG_TNT_CD.Trim
                    '・ここで txtTanCd_New.Modified = True にすれば、Validating を呼ぶことができる。
                    '・結果として、 担当者コード に移動することができる。
                    txtTanCd_New.Modified = True
                    txtTanCd_New_Validating(txtTanCd_New, Nothing)
                ElseIf wkFind < 0 Then
                    MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End If

        '非入力チェック
        If Trim(txtTokskCd_New.Text) = "" Then
            GoTo ExitTokskPara1
        End If

        ' Moves to the next control in tab order, using this control's TabStop setting, nesting
        ' and wrap-around.
        SelectNextControl(CType(sender, Control), True, CType(sender, Control).TabStop, True, True)
        GoTo ExitTokskPara1

ExitTokskPara1:
    End Sub

    ''' <summary>
    ''' Also called directly with e = Nothing; e is never used. It only acts when the text was
    ''' edited, so programmatic fills that reset Modified skip the lookup.
    ''' </summary>
    Private Sub txtTokskCd_New_Validating(sender As Object, e As CancelEventArgs) Handles txtTokskCd_New.Validating
        Dim msg As String = ""
        Dim wkFind As Integer
        Dim wkToksk As CLS_M32_Toksk.gtypToksk

        wkToksk = New CLS_M32_Toksk.gtypToksk

        If CType(txtTokskCd_New, GcTextBox).Modified Then
            If txtTokskCd_New.Text.Trim <> "" Then

                ' Only active records are searched here. On a hit it fills the names, the tax
                ' combo and the default Tan code, then resolves that Tan code. On a miss it clears
                ' the code and the names, and shows a message only for a negative result.
                wkFind = m_clsToksk.GetOneToksk(txtTokskCd_New.Text, msg,
                                              MstDef.defFindSiyoKbn.SiyoOn)
                If wkFind = 0 Then
                    wkToksk = m_clsToksk.myData
                    txtTokskCd_New.Text = wkToksk.CD.Trim
                    txtTokskCd_New.Modified = False
                    lblTokskNm1_New.Text = wkToksk.NM1.Trim
                    lblTokskNm2_New.Text = wkToksk.NM2.Trim
                    SetSelectedIndex_CboTaxProcFl(wkToksk.TAX_PROC_FL)
                    txtTanCd_New.Text = wkToksk.EIG_TNT_CD.Trim

                    '・ここで txtTanCd_New.Modified = True にすれば、Validating を呼ぶことができる。
                    '・結果として、 担当者コード に移動することができる。
                    txtTanCd_New.Modified = True
                    txtTanCd_New_Validating(txtTanCd_New, Nothing)
                Else
                    txtTokskCd_New.Text = ""
                    lblTokskNm1_New.Text = ""
                    lblTokskNm2_New.Text = ""
                    If wkFind < 0 Then
                        MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                txtTokskCd_New.Text = ""
                lblTokskNm1_New.Text = ""
                lblTokskNm2_New.Text = ""
            End If
            ' Clearing Modified keeps the same edit from being looked up again on a later
            ' Validating.
            CType(txtTokskCd_New, GcTextBox).Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Same key scheme as the Toksk box. A successful search sets the code and name and resets
    ''' Modified. A failed search leaves both unchanged.
    ''' </summary>
    Private Sub txtTanCd_New_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTanCd_New.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                GoTo SetTantoNextPara
            Case Keys.Space, Keys.F4
                e.Handled = True
            Case Else
                GoTo ExitTantoPara
        End Select

        e.Handled = True
        If FK02_Search_Tanto(txtTanCd_New.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
            With gusrFK02_Tanto
                txtTanCd_New.Text = .TAN_CD.Trim
                txtTanCd_New.Modified = False
                lblTanRm_New.Text = .TAN_RM.Trim
                GoTo ExitTantoPara
            End With
        End If
        GoTo ExitTantoPara

SetTantoNextPara:
        e.Handled = True
        ' An Enter on a typed code resolves it first; only a blank result opens the search.
        txtTanCd_New_Validating(sender, Nothing)
        If Trim(txtTanCd_New.Text) = "" Then
            If FK02_Search_Tanto(txtTanCd_New.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                With gusrFK02_Tanto
                    txtTanCd_New.Text = .TAN_CD.Trim
                    txtTanCd_New.Modified = False
                    lblTanRm_New.Text = .TAN_RM.Trim
                End With
            End If
        End If

        '非入力チェック
        If Trim(txtTanCd_New.Text) = "" Then

            GoTo ExitTantoPara
        End If

        SelectNextControl(CType(sender, Control), True, CType(sender, Control).TabStop, True, True)
        GoTo ExitTantoPara

ExitTantoPara:
    End Sub

    ''' <summary>
    ''' Unlike the KeyDown searches, this call passes False and an empty final condition instead of
    ''' m_sKnskInitJigyouCd. Any nonzero result blanks both the code and the name.
    ''' </summary>
    Private Sub txtTanCd_New_Validating(sender As Object, e As CancelEventArgs) Handles txtTanCd_New.Validating


        If CType(txtTanCd_New, GcTextBox).Modified Then
            If txtTanCd_New.Text.Trim <> "" Then
                If FK02_Search_Tanto(txtTanCd_New.Text, False, FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    With gusrFK02_Tanto
                        txtTanCd_New.Text = .TAN_CD.Trim
                        lblTanRm_New.Text = .TAN_RM.Trim
                    End With
                Else
                    txtTanCd_New.Text = ""
                    lblTanRm_New.Text = ""
                End If
            Else
                txtTanCd_New.Text = ""
                lblTanRm_New.Text = ""
            End If
            '・Validating から抜ける前に modified に False を設定してあげないと、2度呼ばれてしまうため、追記
            '・2度呼ばれると何の現象もでないが、2度目に呼ばれた場合、手入力で担当者を入力して Tab を押して移動した時にカーソルが動かない現象となる。
            CType(txtTanCd_New, GcTextBox).Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure stops the rest: Toksk present, Toksk
    ''' found and active, date present, Tan present, then the tax and closing-type rule. The failing
    ''' control is remembered for focus in Finally.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""
        Dim wkFind As Integer
        Dim wkCtrl As Control = Nothing
        Dim wkToksk As CLS_M32_Toksk.gtypToksk

        wkToksk = New CLS_M32_Toksk.gtypToksk

        Try
            '得意先コードチェック
            If txtTokskCd_New.Text.Trim = "" Then
                wkCtrl = txtTokskCd_New
                msg = "得意先を入力して下さい。"
                Exit Try
            Else
                ' Looks the code up with All instead of SiyoOn, so an existing but inactive Toksk
                ' is found. It then gets the specific inactive message below, rather than looking
                ' absent.
                wkFind = m_clsToksk.GetOneToksk(txtTokskCd_New.Text, msg,
                                              MstDef.defFindSiyoKbn.All)
                If wkFind = 0 Then
                    wkToksk = m_clsToksk.myData
                    If wkToksk.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                        wkCtrl = txtTokskCd_New
                        msg = "入力された得意先コードは使用区分が「使用する」に設定されていないため、指定できません。"
                        Exit Try
                    End If
                Else

                    wkCtrl = txtTokskCd_New
                    ' Result 15 gets the not-found text. Other nonzero results set no text here,
                    ' but focus still returns to the code box.
                    If wkFind = 15 Then
                        msg = "入力された得意先コードは存在しません。"
                    End If
                    Exit Try
                End If
            End If

            '伝票日付チェック
            If txtDenYmd_New.Value Is Nothing Then
                wkCtrl = txtDenYmd_New
                msg = "見積日を入力して下さい。"
                Exit Try
            End If

            '担当者コードチェック
            If txtTanCd_New.Text.Trim = "" Then
                wkCtrl = txtTanCd_New
                msg = "担当者を入力して下さい。"
                Exit Try
            End If

            '締切形式が都度の時は｢請求時外税｣を指定できない 
            If wkToksk.SIME_TYPE = genmSimeType.Tudo Then
                If cboTaxProcFl_New.SelectedIndex = CInt(enmCboTaxProcFlLstIdx.SeiqSoto) Then
                    wkCtrl = cboTaxProcFl_New
                    msg = "指定された得意先は締切形式が都度請求のため、税処理区分を" &
                          "請求時外税にすることはできません。"
                    Exit Try
                End If
            End If

            With g_CopySetting
                .New_TOKSK_CD = txtTokskCd_New.Text.Trim
                .New_TOKSK_NM1 = lblTokskNm1_New.Text.Trim
                .New_TOKSK_NM2 = lblTokskNm2_New.Text.Trim
                ' The combo item's Tag holds the genmTaxProcFl value added in SetStaticCombo, so
                ' the stored flag does not depend on the item text.
                .New_TAX_PROC_FL = CType(cboTaxProcFl_New.SelectedItem.Tag, genmTaxProcFl)
                .New_DEN_YMD = txtDenYmd_New.Text
                .New_TAN_CD = txtTanCd_New.Text
                .New_TAN_RM = lblTanRm_New.Text
            End With

            '画面を閉じる
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' Reached only after every check passed; no other path in this method sets
            ' DialogResult to OK, so on OK the caller finds the New_ values updated.
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            ' Focus is moved before the message box, so after it is closed the cursor is in the
            ' field that failed, provided that field is enabled.
            If wkCtrl IsNot Nothing Then
                If wkCtrl.Enabled = True Then
                    wkCtrl.Focus()
                End If
            End If
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' g_CopySetting is left untouched on cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub SetNrmCtlProperty()

        '**************************************************
        '   Grapeパッケージ製 NRM コントロールの定義
        '**************************************************

        With txtTokskCd_New
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            ' The code boxes are limited to 14 characters for Toksk and 4 for Tan. The Toksk box
            ' also takes its format and IME mode from the shared gusrEditerCharSet_MstCd.
            .MaxLength = 14
        End With

        With txtDenYmd_New
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        txtTanCd_New.MaxLength = 4

        'ドロップダウン可否属性設定
        InitChildCtrlAllowDrop(grpOld)
        InitChildCtrlAllowDrop(grpNew)

    End Sub

    ''' <summary>
    ''' Walks each container's children. Panels and group boxes with children are handled by
    ''' recursion. Ctl_GcColorText boxes whose first side button is shown get AllowDrop on their
    ''' drop-down.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        Dim i As Integer
        For i = 0 To PI_Container.Length - 1
            For Each wkCtrl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf wkCtrl Is Ctl_GcColorText
                        '▽ボタンあり
                        If CType(wkCtrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(wkCtrl, Ctl_GcColorText).SideButtons.Item(0).Visible <> ButtonVisibility.NotShown Then
                                CType(wkCtrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf wkCtrl Is Panel OrElse TypeOf wkCtrl Is GroupBox
                        If wkCtrl.HasChildren = True Then
                            InitChildCtrlAllowDrop(wkCtrl)
                        End If
                End Select
            Next
        Next
    End Sub

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned unless every step completes, and Load treats any nonzero result as
        ' failure.
        Dim R_Result As Integer = -255

        Dim wkCtrlNames As New System.Collections.Generic.List(Of String)

        Try
            PO_ErrMsg = ""

            '得意先コード
            wkCtrlNames.Clear()
            ' Names gathered here are passed to the form-wide SetShortcuts call, after each code
            ' box gets its own per-control shortcut setup.
            wkCtrlNames.Add(txtTokskCd_New.Name)
            CtlDef.SetShortcuts_Control(txtTokskCd_New, GcShortcut1, Nothing, False)

            '担当者コード
            wkCtrlNames.Add(txtTanCd_New.Name)
            CtlDef.SetShortcuts_Control(txtTanCd_New, GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, GcShortcut1, wkCtrlNames.ToArray, True)

            R_Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try

        Return R_Result
    End Function

    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        Dim R_Result As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Items must be added in the same order as enmCboTaxProcFlLstIdx, because selection is
            ' set by index and read back by Tag. Reordering one without the other would select the
            ' wrong tax flag.
            With cboTaxProcFl_New
                .Items.Clear()
                .AddList("請求時外税", genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", genmTaxProcFl.DenUti)
                .AddList("税計算なし", genmTaxProcFl.Nasi)
            End With

            R_Result = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try

        Return R_Result
    End Function

    ''' <summary>
    ''' The list positions of the four combo items: 0 SeiqSoto, 1 DenSoto, 2 DenUti, 3 Nasi.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3
    End Enum

    ''' <summary>
    ''' Maps a tax flag to its combo position, for example DenUti to index 2. Any flag without its
    ''' own entry, DenMeisaiSoto among them, selects index 3 (Nasi).
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(PI_TaxProcFl As genmTaxProcFl)

        Select Case PI_TaxProcFl
            Case genmTaxProcFl.SeiqSoto
                cboTaxProcFl_New.SelectedIndex = CInt(enmCboTaxProcFlLstIdx.SeiqSoto)
            Case genmTaxProcFl.DenSoto
                cboTaxProcFl_New.SelectedIndex = CInt(enmCboTaxProcFlLstIdx.DenSoto)
            Case genmTaxProcFl.DenUti
                cboTaxProcFl_New.SelectedIndex = CInt(enmCboTaxProcFlLstIdx.DenUti)
            Case Else
                cboTaxProcFl_New.SelectedIndex = CInt(enmCboTaxProcFlLstIdx.Nasi)
        End Select

    End Sub

End Class
