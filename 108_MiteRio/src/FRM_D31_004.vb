' A dialog for copying a purchase slip to a new supplier: it shows the old supplier's code, name,
' tax-processing setting and payment setting, and lets the user choose a new supplier with its own
' tax and payment settings. Load reads the shared g_CopySetting, fills the two fixed combos and
' pre-selects them. The supplier code box resolves entries through the FK02 search and m_clsSirsk
' lookups; each success copies the code, both names and both settings into the new panel. OK
' re-checks the supplier, writes the new values back into g_CopySetting and closes with
' DialogResult.OK, while Cancel closes without writing. SetStaticCombo must run before any
' SetSelectedIndex call, because the two private enums assume the item order it adds.
Imports System.ComponentModel
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Public Class FRM_D31_004

#Region "定数/列挙体"

    ''' <summary>本画面の画面名(エラーメッセージボックス用)</summary>
    Private Const C_GAMEN_NAME As String = "仕入入力－伝票複写設定"

    ''' <summary>
    ''' Positions of the items in cboTaxProcFl_New, in the order SetStaticCombo adds them; changing
    ''' that order without changing these values selects the wrong item.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3
    End Enum

    ''' <summary>
    ''' Positions of the items in cboGenkakeFl_New; index 2 (Kari) holds the item added for
    ''' genmGenKakeFl.Mae.
    ''' </summary>
    Private Enum enmCboGenkakeFlLstIdx As Integer
        Kake = 0
        Cash = 1
        Kari = 2
    End Enum

#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Supplier master accessor supplied by the caller; after each lookup that returns 0, the found
    ''' row is read from its myData.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk

    ''' <summary>
    ''' Office code passed to the FK02 supplier search; it stays empty unless the system setting
    ''' says to start from the login office.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' SetNrmCtlProperty must follow InitializeComponent because it configures controls the
    ''' designer creates; m_clsSirsk is stored here so the Load and key handlers can use it.
    ''' </summary>
    Public Sub New(ByRef PI_clsSirsk As CLS_M42_Sirsk)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        SetNrmCtlProperty()

        ' InitializeComponent() 呼び出しを追加した後で初期化を追加します。
        m_clsSirsk = PI_clsSirsk

    End Sub

#End Region

#Region "画面ロード時"
    ''' <summary>
    ''' blnNewEnable becomes True only after every step succeeds; any non-zero return or exception
    ''' leaves the new-supplier panel and OK disabled in Finally, so the user can only cancel.
    ''' </summary>
    Private Sub FRM_D31_004_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim blnNewEnable As Boolean = False

        Try

            '===設定処理　ここから

            'ショートカット設定
            If SetShortcutsAll(strErrMsg) <> 0 Then Return

            If SetStaticCombo(strErrMsg) <> 0 Then Return

            ' Only the LoginJigyou setting seeds the search office; otherwise the empty code is
            ' passed to FK02.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            lblSirskCd_Old.Text = g_CopySetting.Old_SIRSK_CD.Trim
            lblSirskNm1_Old.Text = g_CopySetting.Old_SIRSK_NM1.Trim
            ' Any value outside the four listed cases, such as Nasi, is shown as 税計算なし.
            Select Case g_CopySetting.Old_TAX_PROC_FL
                Case FKDef.genmTaxProcFl.SeiqSoto : lblTaxProcFl_Old.Text = "支払時外税"
                Case FKDef.genmTaxProcFl.DenSoto : lblTaxProcFl_Old.Text = "伝票毎外税"
                Case FKDef.genmTaxProcFl.DenMeisaiSoto : lblTaxProcFl_Old.Text = "伝票明細毎外税"
                Case FKDef.genmTaxProcFl.DenUti : lblTaxProcFl_Old.Text = "伝票毎内税"
                Case Else : lblTaxProcFl_Old.Text = "税計算なし"
            End Select
            ' Any value other than Cash or Mae, such as Kake, is shown as 掛仕入.
            Select Case g_CopySetting.Old_GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash : lblGenkakeFl_Old.Text = "現金仕入"
                Case FKDef.genmGenKakeFl.Mae : lblGenkakeFl_Old.Text = "前払仕入"
                Case Else : lblGenkakeFl_Old.Text = "掛仕入"
            End Select

            txtSirskCd_New.Text = g_CopySetting.New_SIRSK_CD.Trim
            ' Clearing Modified keeps the Validating handler from looking up the prefilled code
            ' again when the box loses focus.
            txtSirskCd_New.Modified = False
            lblSirskNm1_New.Text = g_CopySetting.New_SIRSK_NM1.Trim
            lblSirskNm2_New.Text = g_CopySetting.New_SIRSK_NM2.Trim
            SetSelectedIndex_CboTaxProcFl(g_CopySetting.New_TAX_PROC_FL)
            SetSelectedIndex_CboGenkakeFl(g_CopySetting.New_GENKAKE_FL)

            '===設定処理　ここまで

            blnNewEnable = True

        Catch ex As Exception
            ' GetFrame(0) is the current method, so the message ends with this form's type and the
            ' method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If blnNewEnable = False Then
                pnlNew.Enabled = False
                btnOk.Enabled = False
            End If
            If strErrMsg <> "" Then
                ' Show makes the form visible before the message box appears, because the box is
                ' raised while Load is still running.
                Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "元仕入先項目制御イベント"

    ''' <summary>
    ''' Cancels the editor's own drop-down and sends a synthetic F4 to the KeyDown handler, so the
    ''' side button opens the same supplier search.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtSirskCd_New.DropDownOpening
        e.Cancel = True
        Dim KeyE As New KeyEventArgs(Keys.F4)
        If CType(sender, Control).Name = txtSirskCd_New.Name Then
            txtSirskCd_New_KeyDown(sender, KeyE)
        End If
    End Sub

    ''' <summary>
    ''' A full-width space is swallowed and treated as the Space key, which opens the search instead
    ''' of inserting the character.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSirskCd_New.KeyPress
        '全角スペースなら半角スペースに変換
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim KeyE As New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtSirskCd_New.Name Then
                txtSirskCd_New_KeyDown(sender, KeyE)
            End If
        End If
    End Sub

    ''' <summary>
    ''' BefDate holds the text as typed when the key was pressed; the search uses it as its starting
    ''' code even after Validating has blanked the box.
    ''' </summary>
    Private Sub txtSirskCd_New_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSirskCd_New.KeyDown
        Dim strErrMsg As String = ""
        Dim lngRtn As Integer = -255I
        Dim BefDate As String = txtSirskCd_New.Text
        Dim typPrevSirskInfo As CLS_M42_Sirsk.gtypSirsk = Nothing

        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                ' Return first validates the typed code; the search opens only if that leaves the
                ' box blank, whether from an empty entry or a failed lookup. Validating never
                ' reads its e argument, so Nothing is passed.
                txtSirskCd_New_Validating(sender, Nothing)
                If Trim(txtSirskCd_New.Text) = "" Then
                    FK02.gusrFK02_SirskCdTop = BefDate
                    ' On 0, the chosen code is taken from FK02.gusrFK02_Sirsk and loaded again
                    ' through m_clsSirsk, limited to suppliers in use, to fill the names and both
                    ' combos.
                    lngRtn = FK02.FK02_Search_Sirsk(txtSirskCd_New.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)
                    If lngRtn = 0I Then
                        lngRtn = m_clsSirsk.GetOneSirsk(FK02.gusrFK02_Sirsk.SIRSK_CD, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn)
                        If lngRtn = 0I Then
                            typPrevSirskInfo = m_clsSirsk.myData
                            txtSirskCd_New.Text = typPrevSirskInfo.CD.Trim
                            txtSirskCd_New.Modified = False
                            lblSirskNm1_New.Text = typPrevSirskInfo.NM1.Trim
                            lblSirskNm2_New.Text = typPrevSirskInfo.NM2.Trim
                            SetSelectedIndex_CboTaxProcFl(typPrevSirskInfo.TAX_PROC_FL)
                            SetSelectedIndex_CboGenkakeFl(typPrevSirskInfo.GENKAKE_FL)
                        Else
                            ' Only negative returns show a message; a positive non-zero return
                            ' leaves the fields as they were without any notice.
                            If lngRtn < 0I Then
                                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    End If
                End If

                If Trim(txtSirskCd_New.Text) <> "" Then
                    ' Focus moves on only when a code is present, so an empty box keeps focus
                    ' after Enter.
                    Me.SelectNextControl(DirectCast(sender, Control), True, DirectCast(sender, Control).TabStop, True, True)
                End If
            ' Space and F4 open the search at once, without validating the typed text first.
            Case Keys.Space, Keys.F4
                e.Handled = True

                FK02.gusrFK02_SirskCdTop = BefDate
                lngRtn = FK02.FK02_Search_Sirsk(txtSirskCd_New.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)
                If lngRtn = 0I Then
                    lngRtn = m_clsSirsk.GetOneSirsk(FK02.gusrFK02_Sirsk.SIRSK_CD, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn)
                    If lngRtn = 0I Then
                        typPrevSirskInfo = m_clsSirsk.myData
                        txtSirskCd_New.Text = typPrevSirskInfo.CD.Trim
                        txtSirskCd_New.Modified = False
                        lblSirskNm1_New.Text = typPrevSirskInfo.NM1.Trim
                        lblSirskNm2_New.Text = typPrevSirskInfo.NM2.Trim
                        SetSelectedIndex_CboTaxProcFl(typPrevSirskInfo.TAX_PROC_FL)
                        SetSelectedIndex_CboGenkakeFl(typPrevSirskInfo.GENKAKE_FL)
                    Else
                        If lngRtn < 0I Then
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' This handler acts only when the text was edited since the last load. A blank entry clears
    ''' the code and both names. A failed lookup also clears them but leaves both combos on their
    ''' previous selections, and only a negative return shows its message.
    ''' </summary>
    Private Sub txtSirskCd_New_Validating(sender As Object, e As CancelEventArgs) Handles txtSirskCd_New.Validating

        Dim strErrMsg As String = ""
        Dim lngRtn As Integer
        Dim typPrevSirskInfo As CLS_M42_Sirsk.gtypSirsk = Nothing
        typPrevSirskInfo = Nothing

        If txtSirskCd_New.Modified = False Then Exit Sub

        If txtSirskCd_New.Text.Trim <> "" Then
            lngRtn = m_clsSirsk.GetOneSirsk(txtSirskCd_New.Text, strErrMsg, MstDef.defFindSiyoKbn.SiyoOn)
            If lngRtn = 0I Then
                typPrevSirskInfo = m_clsSirsk.myData
                txtSirskCd_New.Text = typPrevSirskInfo.CD.Trim
                txtSirskCd_New.Modified = False
                lblSirskNm1_New.Text = typPrevSirskInfo.NM1.Trim
                lblSirskNm2_New.Text = typPrevSirskInfo.NM2.Trim
                SetSelectedIndex_CboTaxProcFl(typPrevSirskInfo.TAX_PROC_FL)
                SetSelectedIndex_CboGenkakeFl(typPrevSirskInfo.GENKAKE_FL)
            Else
                txtSirskCd_New.Text = ""
                lblSirskNm1_New.Text = ""
                lblSirskNm2_New.Text = ""
                If lngRtn < 0I Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Else
            txtSirskCd_New.Text = ""
            lblSirskNm1_New.Text = ""
            lblSirskNm2_New.Text = ""
        End If

        ' Resetting Modified on every path means a later focus change will not repeat the lookup
        ' until the user edits again.
        txtSirskCd_New.Modified = False

    End Sub


#End Region

#Region "新税処理区分選択イベント"
    ''' <summary>
    ''' While the tax combo is on 支払時外税 (index 0), the cash item in the payment combo is hidden and
    ''' disabled, and a current cash selection falls back to 掛仕入. For example, DenSoto with cash
    ''' followed by a switch to 支払時外税 leaves 掛仕入 selected; any other tax choice restores the cash
    ''' item.
    ''' </summary>
    Private Sub cboTaxProcFl_New_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaxProcFl_New.SelectedIndexChanged

        '***********************伝票入力オリジナル対応***************************
        '伝票複写では新掛区分選択時の初期化は行わない
        '********************************************************************
        Dim Cbo As Ctl_GcColorCombo = cboGenkakeFl_New

        If cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.SeiqSoto Then
            With Cbo.Items(enmCboGenkakeFlLstIdx.Cash)
                .Enabled = False
                .Visible = False
            End With
            If Cbo.SelectedIndex = enmCboGenkakeFlLstIdx.Cash Then Cbo.SelectedIndex = enmCboGenkakeFlLstIdx.Kake

        Else
            With Cbo.Items(enmCboGenkakeFlLstIdx.Cash)
                .Enabled = True
                .Visible = True
            End With
        End If

        Cbo = Nothing

    End Sub

#End Region

#Region "OKボタン押下時"

    ''' <summary>
    ''' Each check sets ctlWk and strErrMsg and then exits; Finally moves focus to ctlWk and shows
    ''' the message, so the dialog stays open on any failure.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Dim lngRtn As Integer
        Dim ctlWk As Control = Nothing
        Dim typSirsk As CLS_M42_Sirsk.gtypSirsk = Nothing
        typSirsk = Nothing

        Try
            '未入力チェック
            If txtSirskCd_New.Text.Trim = "" Then
                ctlWk = txtSirskCd_New
                strErrMsg = "仕入先を入力して下さい。"
                Exit Sub
            End If

            '存在チェック
            lngRtn = m_clsSirsk.GetOneSirsk(txtSirskCd_New.Text, strErrMsg, MstDef.defFindSiyoKbn.All)
            If lngRtn = 0I Then
                '使用区分チェック
                typSirsk = m_clsSirsk.myData
                If typSirsk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                    ctlWk = txtSirskCd_New
                    strErrMsg = "入力された仕入先コードは使用区分が「使用する」に設定されていないため、指定できません。"
                    Exit Sub
                End If
            Else
                ctlWk = txtSirskCd_New
                ' Only return 15 gets this form's not-found text; for any other non-zero return,
                ' the message shown is whatever strErrMsg holds after GetOneSirsk.
                If lngRtn = 15 Then
                    strErrMsg = "入力された仕入先コードは存在しません。"
                End If
                Exit Sub
            End If

            '都度払いの仕入先に対し税処理区分を支払時外税にはできない
            If typSirsk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                ' Index 0 is 支払時外税; it is rejected for suppliers whose settlement type is Tudo,
                ' and focus goes to the tax combo.
                If cboTaxProcFl_New.SelectedIndex = 0I Then
                    ctlWk = cboTaxProcFl_New
                    strErrMsg = "指定された仕入先は締切形式が都度支払のため、税処理区分を支払時外税にすることはできません。"
                    Exit Sub
                End If
            End If

            With g_CopySetting
                .New_SIRSK_CD = txtSirskCd_New.Text.Trim
                .New_SIRSK_NM1 = lblSirskNm1_New.Text.Trim
                .New_SIRSK_NM2 = lblSirskNm2_New.Text.Trim
                ' Each selected item's Tag is cast back to the enum value that SetStaticCombo
                ' added with it.
                .New_TAX_PROC_FL = CType(cboTaxProcFl_New.SelectedItem.Tag, FKDef.genmTaxProcFl)
                .New_GENKAKE_FL = CType(cboGenkakeFl_New.SelectedItem.Tag, FKDef.genmGenKakeFl)
            End With

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            ' ctlWk is Nothing on success, so focus is left alone; a disabled control is skipped
            ' because Focus would have no effect.
            If Not ctlWk Is Nothing AndAlso ctlWk.Enabled Then ctlWk.Focus()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "キャンセルボタン押下時"
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "コントロール設定処理"

    '==================================================================================
    '　処　理　概　要：業務用コントロール設定処理 
    '　関　数　名　等：SetNrmCtlProperty()
    '==================================================================================
    Private Sub SetNrmCtlProperty()

        ' Format and IME mode come from the shared master-code editor settings; input is capped at
        ' 14 characters.
        With txtSirskCd_New
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        InitChildCtrlAllowDrop(grpOld)
        InitChildCtrlAllowDrop(grpNew)

    End Sub

    ''' <summary>
    ''' Walks each container's children, descending into Panel and GroupBox. A Ctl_GcColorText whose
    ''' first side button is visible gets AllowDrop on its drop-down, and controls of other kinds
    ''' are not searched.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctlWk As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctlWk Is Ctl_GcColorText
                        With DirectCast(ctlWk, Ctl_GcColorText)
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible Then .DropDown.AllowDrop = True
                        End With
                    Case TypeOf ctlWk Is Panel, TypeOf ctlWk Is GroupBox
                        If ctlWk.HasChildren Then InitChildCtrlAllowDrop(ctlWk)
                End Select
            Next ctlWk
        Next
    End Sub

    '==================================================================================
    '　処　理　概　要：ショートカットの登録（すべて）
    '　関　数　名　等：SetShortcutsAll(PO_ErrMsg)
    '　備　　　　　　：<引数>PO_ErrMsg […エラーメッセージ]           
    '　　　　　　　　：<戻値>0:　正常　0以外:　異常
    '==================================================================================
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' The function result stays -255 unless the Return 0 below is reached, so an exception
        ' yields -255 with the message in PO_ErrMsg.
        SetShortcutsAll = -255

        Dim arySubFocus As New List(Of String)

        Try
            PO_ErrMsg = ""

            arySubFocus.Clear()

            'サブフォーカスコントロール名設定-----------------------------------------------------　ここから
            arySubFocus.Add(txtSirskCd_New.Name)
            '--------------------------------------------------------------------------------------　ここまで

            CtlDef.SetShortcuts_Control(txtSirskCd_New, GcShortcut1, Nothing, False)  '画面内コントロール
            ' Registers the form-level shortcuts on GcShortcut1, with txtSirskCd_New named as the
            ' sub-focus control.
            CtlDef.SetShortcuts(Me, GcShortcut1, arySubFocus.ToArray, True) 'ﾌｫｰﾑ

            Return 0I

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name

        End Try

    End Function
#End Region

#Region "コントロールセット"
    '==================================================================================
    '　処　理　概　要：コントロール設定処理 
    '　関　数　名　等：SetStaticCombo(PO_ErrMsg)
    '　備　　　　　　：<引数>PO_ErrMsg […エラーメッセージ]           
    '　　　　　　　　：<戻値>0:　正常　0以外:　異常
    '==================================================================================
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 on an exception; Load checks for any non-zero result and stops there.
        SetStaticCombo = -255I

        Try
            '初期化
            PO_ErrMsg = ""

            Dim Cbo As Ctl_GcColorCombo

            '**********************************************************************
            'コンボアイテムの設定
            '**********************************************************************
            Cbo = cboTaxProcFl_New
            With Cbo
                ' Clearing the items first keeps a repeated call from adding duplicate entries;
                ' the AddList order below fixes the indices in the private enums.
                .Items.Clear()
                .AddList("支払時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With
            Cbo = cboGenkakeFl_New
            With Cbo
                .Items.Clear()
                .AddList("掛仕入", FKDef.genmGenKakeFl.Kake)
                .AddList("現金仕入", FKDef.genmGenKakeFl.Cash)
                .AddList("前払仕入", FKDef.genmGenKakeFl.Mae)
            End With

            Return 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Converts a stored tax setting to a combo position, for example DenUti to 2. Any other value,
    ''' including Nasi and DenMeisaiSoto, which has no item in this combo, selects 税計算なし at 3.
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(PI_TaxProcFl As FKDef.genmTaxProcFl)
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.SeiqSoto
            Case FKDef.genmTaxProcFl.DenSoto
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.DenSoto
            Case FKDef.genmTaxProcFl.DenUti
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.DenUti
            Case Else  '0(なし)/0以外
                cboTaxProcFl_New.SelectedIndex = enmCboTaxProcFlLstIdx.Nasi
        End Select
    End Sub

    ''' <summary>
    ''' Mae maps to index 2 (the Kari position holding 前払仕入) and Cash maps to 1; every other value
    ''' selects 掛仕入 at 0.
    ''' </summary>
    Private Sub SetSelectedIndex_CboGenkakeFl(PI_GenkakeFl As FKDef.genmGenKakeFl)
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Cash
                cboGenkakeFl_New.SelectedIndex = enmCboGenkakeFlLstIdx.Cash
            Case FKDef.genmGenKakeFl.Mae
                cboGenkakeFl_New.SelectedIndex = enmCboGenkakeFlLstIdx.Kari
            Case Else  '0(なし)/0以外
                cboGenkakeFl_New.SelectedIndex = enmCboGenkakeFlLstIdx.Kake
        End Select
    End Sub

#End Region

End Class
